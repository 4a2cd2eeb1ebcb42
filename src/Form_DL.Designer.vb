Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_DL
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProBar = New System.Windows.Forms.ProgressBar
        Me.Lbl_Note = New System.Windows.Forms.Label
        Me.ProcSetUp = New System.Diagnostics.Process
        Me.Lbl_State = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProBar
        '
        Me.ProBar.Location = New System.Drawing.Point(12, 66)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(407, 22)
        Me.ProBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProBar.TabIndex = 0
        '
        'Lbl_Note
        '
        Me.Lbl_Note.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Note.Location = New System.Drawing.Point(12, 9)
        Me.Lbl_Note.Name = "Lbl_Note"
        Me.Lbl_Note.Size = New System.Drawing.Size(407, 54)
        Me.Lbl_Note.TabIndex = 1
        Me.Lbl_Note.Text = "ファイルをダウンロード中です。しばらくお待ちください。"
        '
        'ProcSetUp
        '
        Me.ProcSetUp.StartInfo.Domain = ""
        Me.ProcSetUp.StartInfo.LoadUserProfile = False
        Me.ProcSetUp.StartInfo.Password = Nothing
        Me.ProcSetUp.StartInfo.StandardErrorEncoding = Nothing
        Me.ProcSetUp.StartInfo.StandardOutputEncoding = Nothing
        Me.ProcSetUp.StartInfo.UserName = ""
        Me.ProcSetUp.SynchronizingObject = Me
        '
        'Lbl_State
        '
        Me.Lbl_State.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_State.Location = New System.Drawing.Point(12, 97)
        Me.Lbl_State.Name = "Lbl_State"
        Me.Lbl_State.Size = New System.Drawing.Size(407, 22)
        Me.Lbl_State.TabIndex = 2
        Me.Lbl_State.Text = "ファイルをダウンロード中です。しばらくお待ちください。"
        '
        'Form_DL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 128)
        Me.ControlBox = False
        Me.Controls.Add(Me.Lbl_State)
        Me.Controls.Add(Me.Lbl_Note)
        Me.Controls.Add(Me.ProBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_DL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ダウンロード中"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Lbl_Note As System.Windows.Forms.Label
    Friend WithEvents ProcSetUp As System.Diagnostics.Process
    Friend WithEvents Lbl_State As System.Windows.Forms.Label
End Class
End Namespace
