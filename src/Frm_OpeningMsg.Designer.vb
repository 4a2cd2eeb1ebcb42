Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_OpeningMsg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_OpeningMsg))
        Me.Lbl_Msg = New System.Windows.Forms.Label
        Me.But_OK = New System.Windows.Forms.Button
        Me.Lbl_HItokoto = New System.Windows.Forms.Label
        Me.Lbl_Item3 = New System.Windows.Forms.Label
        Me.Pic_ImgWork = New System.Windows.Forms.PictureBox
        Me.Lbl_Vector = New System.Windows.Forms.Label
        Me.Lbl_Click = New System.Windows.Forms.Label
        Me.Pic_Line = New System.Windows.Forms.PictureBox
        Me.Btn_Vector = New System.Windows.Forms.Button
        CType(Me.Pic_ImgWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Line, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lbl_Msg
        '
        Me.Lbl_Msg.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Msg.Location = New System.Drawing.Point(12, 19)
        Me.Lbl_Msg.Name = "Lbl_Msg"
        Me.Lbl_Msg.Size = New System.Drawing.Size(463, 151)
        Me.Lbl_Msg.TabIndex = 11
        Me.Lbl_Msg.Text = "メッセージ"
        '
        'But_OK
        '
        Me.But_OK.Location = New System.Drawing.Point(457, 334)
        Me.But_OK.Name = "But_OK"
        Me.But_OK.Size = New System.Drawing.Size(125, 70)
        Me.But_OK.TabIndex = 12
        Me.But_OK.Text = "体重管理する。" & Global.Microsoft.VisualBasic.vbCrLf & Global.Microsoft.VisualBasic.vbCrLf & "(クリックしてください)"
        Me.But_OK.UseVisualStyleBackColor = True
        '
        'Lbl_HItokoto
        '
        Me.Lbl_HItokoto.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_HItokoto.Location = New System.Drawing.Point(12, 214)
        Me.Lbl_HItokoto.Name = "Lbl_HItokoto"
        Me.Lbl_HItokoto.Size = New System.Drawing.Size(570, 97)
        Me.Lbl_HItokoto.TabIndex = 14
        Me.Lbl_HItokoto.Text = "メッセージ"
        '
        'Lbl_Item3
        '
        Me.Lbl_Item3.Image = CType(resources.GetObject("Lbl_Item3.Image"), System.Drawing.Image)
        Me.Lbl_Item3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lbl_Item3.Location = New System.Drawing.Point(14, 187)
        Me.Lbl_Item3.Name = "Lbl_Item3"
        Me.Lbl_Item3.Size = New System.Drawing.Size(100, 24)
        Me.Lbl_Item3.TabIndex = 15
        '
        'Pic_ImgWork
        '
        Me.Pic_ImgWork.Image = My.Resources.Resources.メタボリン君_ノーマル
        Me.Pic_ImgWork.Location = New System.Drawing.Point(481, 19)
        Me.Pic_ImgWork.Name = "Pic_ImgWork"
        Me.Pic_ImgWork.Size = New System.Drawing.Size(101, 94)
        Me.Pic_ImgWork.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_ImgWork.TabIndex = 13
        Me.Pic_ImgWork.TabStop = False
        '
        'Lbl_Vector
        '
        Me.Lbl_Vector.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Vector.Location = New System.Drawing.Point(180, 329)
        Me.Lbl_Vector.Name = "Lbl_Vector"
        Me.Lbl_Vector.Size = New System.Drawing.Size(271, 58)
        Me.Lbl_Vector.TabIndex = 17
        Me.Lbl_Vector.Text = "Vector人気投票が開催されています。" & Global.Microsoft.VisualBasic.vbCrLf & "よろしければ左の投票ボタンをクリック" & Global.Microsoft.VisualBasic.vbCrLf & "して、表示されたページで投票してくだ" & Global.Microsoft.VisualBasic.vbCrLf & "さい。"
        '
        'Lbl_Click
        '
        Me.Lbl_Click.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Click.ForeColor = System.Drawing.Color.Red
        Me.Lbl_Click.Location = New System.Drawing.Point(180, 387)
        Me.Lbl_Click.Name = "Lbl_Click"
        Me.Lbl_Click.Size = New System.Drawing.Size(271, 17)
        Me.Lbl_Click.TabIndex = 18
        Me.Lbl_Click.Text = "←1日1回クリックして投票してね"
        Me.Lbl_Click.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pic_Line
        '
        Me.Pic_Line.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic_Line.Location = New System.Drawing.Point(12, 320)
        Me.Pic_Line.Name = "Pic_Line"
        Me.Pic_Line.Size = New System.Drawing.Size(570, 2)
        Me.Pic_Line.TabIndex = 19
        Me.Pic_Line.TabStop = False
        '
        'Btn_Vector
        '
        Me.Btn_Vector.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_Vector.Image = My.Resources.Resources.btn_vavote
        Me.Btn_Vector.Location = New System.Drawing.Point(12, 328)
        Me.Btn_Vector.Name = "Btn_Vector"
        Me.Btn_Vector.Size = New System.Drawing.Size(162, 82)
        Me.Btn_Vector.TabIndex = 20
        Me.Btn_Vector.Text = "投票する"
        Me.Btn_Vector.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Btn_Vector.UseVisualStyleBackColor = True
        '
        'Frm_OpeningMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 416)
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_Vector)
        Me.Controls.Add(Me.Pic_Line)
        Me.Controls.Add(Me.Lbl_Click)
        Me.Controls.Add(Me.Lbl_Vector)
        Me.Controls.Add(Me.Lbl_Item3)
        Me.Controls.Add(Me.Lbl_HItokoto)
        Me.Controls.Add(Me.Pic_ImgWork)
        Me.Controls.Add(Me.But_OK)
        Me.Controls.Add(Me.Lbl_Msg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_OpeningMsg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "こんにちは、体重管理ツールです。"
        CType(Me.Pic_ImgWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Line, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Lbl_Msg As System.Windows.Forms.Label
    Friend WithEvents But_OK As System.Windows.Forms.Button
    Friend WithEvents Pic_ImgWork As System.Windows.Forms.PictureBox
    Friend WithEvents Lbl_HItokoto As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item3 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Vector As System.Windows.Forms.Label
    Friend WithEvents Lbl_Click As System.Windows.Forms.Label
    Friend WithEvents Pic_Line As System.Windows.Forms.PictureBox
    Friend WithEvents Btn_Vector As System.Windows.Forms.Button
End Class
End Namespace
