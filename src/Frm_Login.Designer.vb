Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Login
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Login))
        Me.Txt_Password = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.But_System = New System.Windows.Forms.Button
        Me.But_Setting = New System.Windows.Forms.Button
        Me.But_Close = New System.Windows.Forms.Button
        Me.But_Login = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Pic_Title = New System.Windows.Forms.PictureBox
        Me.Cmb_UserID = New System.Windows.Forms.ComboBox
        CType(Me.Pic_Title, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Txt_Password
        '
        Me.Txt_Password.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Txt_Password.Location = New System.Drawing.Point(127, 112)
        Me.Txt_Password.Name = "Txt_Password"
        Me.Txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.Txt_Password.Size = New System.Drawing.Size(213, 19)
        Me.Txt_Password.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Txt_Password, "パスワード")
        '
        'But_System
        '
        Me.But_System.BackColor = System.Drawing.SystemColors.Control
        Me.But_System.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.But_System.ForeColor = System.Drawing.Color.Transparent
        Me.But_System.Image = My.Resources.Resources.Setting_32x32
        Me.But_System.Location = New System.Drawing.Point(12, 11)
        Me.But_System.Name = "But_System"
        Me.But_System.Size = New System.Drawing.Size(38, 37)
        Me.But_System.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.But_System, "設定")
        Me.But_System.UseVisualStyleBackColor = False
        Me.But_System.Visible = False
        '
        'But_Setting
        '
        Me.But_Setting.BackColor = System.Drawing.SystemColors.Control
        Me.But_Setting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Setting.Image = My.Resources.Resources.UserEdit
        Me.But_Setting.Location = New System.Drawing.Point(366, 11)
        Me.But_Setting.Name = "But_Setting"
        Me.But_Setting.Size = New System.Drawing.Size(38, 37)
        Me.But_Setting.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.But_Setting, "ユーザ情報管理")
        Me.But_Setting.UseVisualStyleBackColor = False
        '
        'But_Close
        '
        Me.But_Close.AutoSize = True
        Me.But_Close.BackColor = System.Drawing.SystemColors.Control
        Me.But_Close.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Close.Image = CType(resources.GetObject("But_Close.Image"), System.Drawing.Image)
        Me.But_Close.Location = New System.Drawing.Point(282, 244)
        Me.But_Close.Name = "But_Close"
        Me.But_Close.Size = New System.Drawing.Size(58, 56)
        Me.But_Close.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.But_Close, "キャンセル")
        Me.But_Close.UseVisualStyleBackColor = False
        '
        'But_Login
        '
        Me.But_Login.AutoSize = True
        Me.But_Login.BackColor = System.Drawing.SystemColors.Control
        Me.But_Login.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Login.Image = My.Resources.Resources.Login_G
        Me.But_Login.Location = New System.Drawing.Point(63, 244)
        Me.But_Login.Name = "But_Login"
        Me.But_Login.Size = New System.Drawing.Size(58, 56)
        Me.But_Login.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.But_Login, "ログイン")
        Me.But_Login.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("HGSｺﾞｼｯｸE", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(155, 183)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 28)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "75.5 kg"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Pic_Title
        '
        Me.Pic_Title.BackColor = System.Drawing.Color.Red
        Me.Pic_Title.ErrorImage = Nothing
        Me.Pic_Title.Image = My.Resources.Resources.Top_R04_NoWeight
        Me.Pic_Title.Location = New System.Drawing.Point(0, 0)
        Me.Pic_Title.Name = "Pic_Title"
        Me.Pic_Title.Size = New System.Drawing.Size(417, 363)
        Me.Pic_Title.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_Title.TabIndex = 0
        Me.Pic_Title.TabStop = False
        '
        'Cmb_UserID
        '
        Me.Cmb_UserID.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "APPconfig_LoginID", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Cmb_UserID.FormattingEnabled = True
        Me.Cmb_UserID.Location = New System.Drawing.Point(127, 75)
        Me.Cmb_UserID.Name = "Cmb_UserID"
        Me.Cmb_UserID.Size = New System.Drawing.Size(213, 20)
        Me.Cmb_UserID.TabIndex = 7
        Me.Cmb_UserID.Text = My.MySettings.Default.APPconfig_LoginID
        '
        'Frm_Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(425, 361)
        Me.Controls.Add(Me.Cmb_UserID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.But_System)
        Me.Controls.Add(Me.But_Setting)
        Me.Controls.Add(Me.Txt_Password)
        Me.Controls.Add(Me.But_Close)
        Me.Controls.Add(Me.But_Login)
        Me.Controls.Add(Me.Pic_Title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_Login"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ログイン画面"
        CType(Me.Pic_Title, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Pic_Title As System.Windows.Forms.PictureBox
    Friend WithEvents But_Login As System.Windows.Forms.Button
    Friend WithEvents But_Close As System.Windows.Forms.Button
    Friend WithEvents Txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents But_Setting As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents But_System As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cmb_UserID As System.Windows.Forms.ComboBox
End Class
End Namespace
