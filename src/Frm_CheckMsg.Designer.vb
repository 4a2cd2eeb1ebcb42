Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_CheckMsg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CheckMsg))
        Me.But_OK = New System.Windows.Forms.Button()
        Me.But_NO = New System.Windows.Forms.Button()
        Me.Lbl_Msg = New System.Windows.Forms.Label()
        Me.But_Ketui = New System.Windows.Forms.Button()
        Me.Pic_Dmy1 = New System.Windows.Forms.PictureBox()
        Me.Pic_Dmy10 = New System.Windows.Forms.PictureBox()
        Me.Pic_Dmy100 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stamp = New System.Windows.Forms.PictureBox()
        Me.Lbl_Seiseki2 = New System.Windows.Forms.Label()
        Me.Lbl_Seiseki1 = New System.Windows.Forms.Label()
        Me.Pic_1 = New System.Windows.Forms.PictureBox()
        Me.Pic_10 = New System.Windows.Forms.PictureBox()
        Me.Pic_100 = New System.Windows.Forms.PictureBox()
        Me.Pic_ImgWork = New System.Windows.Forms.PictureBox()
        CType(Me.Pic_Dmy1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Dmy10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Dmy100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stamp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_ImgWork, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'But_OK
        '
        Me.But_OK.Location = New System.Drawing.Point(165, 272)
        Me.But_OK.Name = "But_OK"
        Me.But_OK.Size = New System.Drawing.Size(81, 33)
        Me.But_OK.TabIndex = 0
        Me.But_OK.Text = "はい"
        Me.But_OK.UseVisualStyleBackColor = True
        '
        'But_NO
        '
        Me.But_NO.Location = New System.Drawing.Point(360, 272)
        Me.But_NO.Name = "But_NO"
        Me.But_NO.Size = New System.Drawing.Size(81, 33)
        Me.But_NO.TabIndex = 1
        Me.But_NO.Text = "いいえ"
        Me.But_NO.UseVisualStyleBackColor = True
        '
        'Lbl_Msg
        '
        Me.Lbl_Msg.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Msg.Location = New System.Drawing.Point(12, 9)
        Me.Lbl_Msg.Name = "Lbl_Msg"
        Me.Lbl_Msg.Size = New System.Drawing.Size(334, 150)
        Me.Lbl_Msg.TabIndex = 3
        Me.Lbl_Msg.Text = "メッセージ"
        '
        'But_Ketui
        '
        Me.But_Ketui.Location = New System.Drawing.Point(252, 272)
        Me.But_Ketui.Name = "But_Ketui"
        Me.But_Ketui.Size = New System.Drawing.Size(102, 33)
        Me.But_Ketui.TabIndex = 2
        Me.But_Ketui.Text = "クリックしてください"
        Me.But_Ketui.UseVisualStyleBackColor = True
        '
        'Pic_Dmy1
        '
        Me.Pic_Dmy1.Image = My.Resources.Resources.赤_Q
        Me.Pic_Dmy1.Location = New System.Drawing.Point(430, 183)
        Me.Pic_Dmy1.Name = "Pic_Dmy1"
        Me.Pic_Dmy1.Size = New System.Drawing.Size(33, 59)
        Me.Pic_Dmy1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Dmy1.TabIndex = 23
        Me.Pic_Dmy1.TabStop = False
        '
        'Pic_Dmy10
        '
        Me.Pic_Dmy10.Image = My.Resources.Resources.赤_Q
        Me.Pic_Dmy10.Location = New System.Drawing.Point(391, 183)
        Me.Pic_Dmy10.Name = "Pic_Dmy10"
        Me.Pic_Dmy10.Size = New System.Drawing.Size(33, 59)
        Me.Pic_Dmy10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Dmy10.TabIndex = 22
        Me.Pic_Dmy10.TabStop = False
        '
        'Pic_Dmy100
        '
        Me.Pic_Dmy100.Image = My.Resources.Resources.赤_Q
        Me.Pic_Dmy100.Location = New System.Drawing.Point(352, 183)
        Me.Pic_Dmy100.Name = "Pic_Dmy100"
        Me.Pic_Dmy100.Size = New System.Drawing.Size(33, 59)
        Me.Pic_Dmy100.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Dmy100.TabIndex = 21
        Me.Pic_Dmy100.TabStop = False
        '
        'Pic_Stamp
        '
        Me.Pic_Stamp.Image = My.Resources.Resources.Stamp_100未満
        Me.Pic_Stamp.Location = New System.Drawing.Point(12, 162)
        Me.Pic_Stamp.Name = "Pic_Stamp"
        Me.Pic_Stamp.Size = New System.Drawing.Size(147, 147)
        Me.Pic_Stamp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Stamp.TabIndex = 20
        Me.Pic_Stamp.TabStop = False
        '
        'Lbl_Seiseki2
        '
        Me.Lbl_Seiseki2.Image = CType(resources.GetObject("Lbl_Seiseki2.Image"), System.Drawing.Image)
        Me.Lbl_Seiseki2.Location = New System.Drawing.Point(469, 200)
        Me.Lbl_Seiseki2.Name = "Lbl_Seiseki2"
        Me.Lbl_Seiseki2.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Seiseki2.TabIndex = 19
        '
        'Lbl_Seiseki1
        '
        Me.Lbl_Seiseki1.Image = CType(resources.GetObject("Lbl_Seiseki1.Image"), System.Drawing.Image)
        Me.Lbl_Seiseki1.Location = New System.Drawing.Point(173, 200)
        Me.Lbl_Seiseki1.Name = "Lbl_Seiseki1"
        Me.Lbl_Seiseki1.Size = New System.Drawing.Size(173, 24)
        Me.Lbl_Seiseki1.TabIndex = 18
        '
        'Pic_1
        '
        Me.Pic_1.Image = My.Resources.Resources.青_0
        Me.Pic_1.Location = New System.Drawing.Point(430, 165)
        Me.Pic_1.Name = "Pic_1"
        Me.Pic_1.Size = New System.Drawing.Size(33, 59)
        Me.Pic_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_1.TabIndex = 17
        Me.Pic_1.TabStop = False
        '
        'Pic_10
        '
        Me.Pic_10.Image = My.Resources.Resources.青_0
        Me.Pic_10.Location = New System.Drawing.Point(391, 165)
        Me.Pic_10.Name = "Pic_10"
        Me.Pic_10.Size = New System.Drawing.Size(33, 59)
        Me.Pic_10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_10.TabIndex = 16
        Me.Pic_10.TabStop = False
        '
        'Pic_100
        '
        Me.Pic_100.Image = My.Resources.Resources.青_1
        Me.Pic_100.Location = New System.Drawing.Point(352, 165)
        Me.Pic_100.Name = "Pic_100"
        Me.Pic_100.Size = New System.Drawing.Size(33, 59)
        Me.Pic_100.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_100.TabIndex = 15
        Me.Pic_100.TabStop = False
        '
        'Pic_ImgWork
        '
        Me.Pic_ImgWork.Image = My.Resources.Resources.メタボリン君_ノーマル
        Me.Pic_ImgWork.Location = New System.Drawing.Point(352, 12)
        Me.Pic_ImgWork.Name = "Pic_ImgWork"
        Me.Pic_ImgWork.Size = New System.Drawing.Size(192, 147)
        Me.Pic_ImgWork.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_ImgWork.TabIndex = 14
        Me.Pic_ImgWork.TabStop = False
        '
        'Frm_CheckMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 317)
        Me.ControlBox = False
        Me.Controls.Add(Me.Pic_Dmy1)
        Me.Controls.Add(Me.Pic_Dmy10)
        Me.Controls.Add(Me.Pic_Dmy100)
        Me.Controls.Add(Me.Pic_Stamp)
        Me.Controls.Add(Me.Lbl_Seiseki2)
        Me.Controls.Add(Me.Lbl_Seiseki1)
        Me.Controls.Add(Me.Pic_1)
        Me.Controls.Add(Me.Pic_10)
        Me.Controls.Add(Me.Pic_100)
        Me.Controls.Add(Me.But_Ketui)
        Me.Controls.Add(Me.Lbl_Msg)
        Me.Controls.Add(Me.But_NO)
        Me.Controls.Add(Me.But_OK)
        Me.Controls.Add(Me.Pic_ImgWork)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_CheckMsg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "確認"
        CType(Me.Pic_Dmy1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Dmy10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Dmy100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stamp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_ImgWork, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pic_ImgWork As System.Windows.Forms.PictureBox
    Friend WithEvents But_OK As System.Windows.Forms.Button
    Friend WithEvents But_NO As System.Windows.Forms.Button
    Friend WithEvents Lbl_Msg As System.Windows.Forms.Label
    Friend WithEvents But_Ketui As System.Windows.Forms.Button
    Friend WithEvents Pic_100 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_10 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents Lbl_Seiseki1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Seiseki2 As System.Windows.Forms.Label
    Friend WithEvents Pic_Stamp As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Dmy100 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Dmy10 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Dmy1 As System.Windows.Forms.PictureBox
End Class
End Namespace
