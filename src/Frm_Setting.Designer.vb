Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Setting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Setting))
        Me.Txt_mdbFilePath = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.But_FileOpen = New System.Windows.Forms.Button
        Me.Pic_Msg = New System.Windows.Forms.PictureBox
        Me.Pic_Connection = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.Pic_Msg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Connection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Txt_mdbFilePath
        '
        Me.Txt_mdbFilePath.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "APPconfig_mdbPath", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Txt_mdbFilePath.Location = New System.Drawing.Point(12, 82)
        Me.Txt_mdbFilePath.Name = "Txt_mdbFilePath"
        Me.Txt_mdbFilePath.Size = New System.Drawing.Size(588, 19)
        Me.Txt_mdbFilePath.TabIndex = 0
        Me.Txt_mdbFilePath.Text = My.MySettings.Default.APPconfig_mdbPath
        '
        'But_FileOpen
        '
        Me.But_FileOpen.Image = My.Resources.Resources.FileOpen_Blue_48x48
        Me.But_FileOpen.Location = New System.Drawing.Point(606, 61)
        Me.But_FileOpen.Name = "But_FileOpen"
        Me.But_FileOpen.Size = New System.Drawing.Size(60, 60)
        Me.But_FileOpen.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.But_FileOpen, "ファイルを開く")
        Me.But_FileOpen.UseVisualStyleBackColor = True
        '
        'Pic_Msg
        '
        Me.Pic_Msg.Image = My.Resources.Resources.Good
        Me.Pic_Msg.Location = New System.Drawing.Point(211, 4)
        Me.Pic_Msg.Name = "Pic_Msg"
        Me.Pic_Msg.Size = New System.Drawing.Size(160, 72)
        Me.Pic_Msg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_Msg.TabIndex = 3
        Me.Pic_Msg.TabStop = False
        '
        'Pic_Connection
        '
        Me.Pic_Connection.Image = My.Resources.Resources.Connect_OK
        Me.Pic_Connection.Location = New System.Drawing.Point(130, 3)
        Me.Pic_Connection.Name = "Pic_Connection"
        Me.Pic_Connection.Size = New System.Drawing.Size(75, 75)
        Me.Pic_Connection.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_Connection.TabIndex = 2
        Me.Pic_Connection.TabStop = False
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 32)
        Me.Label1.TabIndex = 1
        '
        'Frm_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 263)
        Me.Controls.Add(Me.But_FileOpen)
        Me.Controls.Add(Me.Pic_Msg)
        Me.Controls.Add(Me.Pic_Connection)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Txt_mdbFilePath)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Setting"
        Me.Text = "設定"
        CType(Me.Pic_Msg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Connection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Txt_mdbFilePath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Pic_Connection As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Msg As System.Windows.Forms.PictureBox
    Friend WithEvents But_FileOpen As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
