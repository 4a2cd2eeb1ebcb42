Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Mail
    Inherits System.Windows.Forms.Form

    'Form は dispose をオーバーライドしてコンポーネントのリストをクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.But_Close = New System.Windows.Forms.Button()
        Me.Txt_BirthDayList = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'But_Close
        '
        Me.But_Close.Location = New System.Drawing.Point(380, 237)
        Me.But_Close.Name = "But_Close"
        Me.But_Close.Size = New System.Drawing.Size(64, 33)
        Me.But_Close.TabIndex = 2
        Me.But_Close.Text = "閉じる"
        Me.But_Close.UseVisualStyleBackColor = True
        '
        'Txt_BirthDayList
        '
        Me.Txt_BirthDayList.BackColor = System.Drawing.Color.White
        Me.Txt_BirthDayList.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_BirthDayList.Location = New System.Drawing.Point(12, 12)
        Me.Txt_BirthDayList.Multiline = True
        Me.Txt_BirthDayList.Name = "Txt_BirthDayList"
        Me.Txt_BirthDayList.ReadOnly = True
        Me.Txt_BirthDayList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txt_BirthDayList.Size = New System.Drawing.Size(432, 210)
        Me.Txt_BirthDayList.TabIndex = 3
        '
        'Frm_Mail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.Txt_BirthDayList)
        Me.Controls.Add(Me.But_Close)
        Me.Name = "Frm_Mail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "お誕生日情報"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents But_Close As System.Windows.Forms.Button
    Friend WithEvents Txt_BirthDayList As System.Windows.Forms.TextBox
End Class
End Namespace
