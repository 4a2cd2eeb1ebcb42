Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_PasswordCheck
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.Txt_Password = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.But_Cancel = New System.Windows.Forms.Button
        Me.But_OK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Txt_Password
        '
        Me.Txt_Password.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Password.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt_Password.Location = New System.Drawing.Point(104, 15)
        Me.Txt_Password.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Txt_Password.Name = "Txt_Password"
        Me.Txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.Txt_Password.Size = New System.Drawing.Size(277, 22)
        Me.Txt_Password.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 18)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 15)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "パスワード"
        '
        'But_Cancel
        '
        Me.But_Cancel.Location = New System.Drawing.Point(311, 67)
        Me.But_Cancel.Name = "But_Cancel"
        Me.But_Cancel.Size = New System.Drawing.Size(70, 29)
        Me.But_Cancel.TabIndex = 2
        Me.But_Cancel.Text = "ｷｬﾝｾﾙ"
        Me.But_Cancel.UseVisualStyleBackColor = True
        '
        'But_OK
        '
        Me.But_OK.Location = New System.Drawing.Point(225, 67)
        Me.But_OK.Name = "But_OK"
        Me.But_OK.Size = New System.Drawing.Size(70, 29)
        Me.But_OK.TabIndex = 1
        Me.But_OK.Text = "OK"
        Me.But_OK.UseVisualStyleBackColor = True
        '
        'Frm_PasswordCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 108)
        Me.ControlBox = False
        Me.Controls.Add(Me.But_OK)
        Me.Controls.Add(Me.But_Cancel)
        Me.Controls.Add(Me.Txt_Password)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_PasswordCheck"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "パスワードを入力してください"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents But_Cancel As System.Windows.Forms.Button
    Friend WithEvents But_OK As System.Windows.Forms.Button
End Class
End Namespace
