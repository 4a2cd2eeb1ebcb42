Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Print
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Print))
        Me.DGrid_Health = New System.Windows.Forms.DataGridView()
        Me.Lbl_Birthday = New System.Windows.Forms.Label()
        Me.Lbl_Sex = New System.Windows.Forms.Label()
        Me.Lbl_Item3 = New System.Windows.Forms.Label()
        Me.Lbl_Item2 = New System.Windows.Forms.Label()
        Me.Lbl_Item1 = New System.Windows.Forms.Label()
        Me.Lbl_Name = New System.Windows.Forms.Label()
        Me.Pic_G2 = New System.Windows.Forms.PictureBox()
        Me.Pic_G1 = New System.Windows.Forms.PictureBox()
        Me.But_Print = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        CType(Me.DGrid_Health, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_G2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_G1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGrid_Health
        '
        Me.DGrid_Health.AllowUserToAddRows = False
        Me.DGrid_Health.AllowUserToDeleteRows = False
        Me.DGrid_Health.AllowUserToResizeRows = False
        Me.DGrid_Health.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DGrid_Health.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGrid_Health.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGrid_Health.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGrid_Health.GridColor = System.Drawing.Color.Black
        Me.DGrid_Health.Location = New System.Drawing.Point(12, 287)
        Me.DGrid_Health.MultiSelect = False
        Me.DGrid_Health.Name = "DGrid_Health"
        Me.DGrid_Health.RowHeadersVisible = False
        Me.DGrid_Health.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DGrid_Health.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGrid_Health.RowTemplate.Height = 21
        Me.DGrid_Health.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGrid_Health.Size = New System.Drawing.Size(734, 555)
        Me.DGrid_Health.TabIndex = 9
        '
        'Lbl_Birthday
        '
        Me.Lbl_Birthday.AutoSize = True
        Me.Lbl_Birthday.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Birthday.Location = New System.Drawing.Point(556, 8)
        Me.Lbl_Birthday.Name = "Lbl_Birthday"
        Me.Lbl_Birthday.Size = New System.Drawing.Size(141, 19)
        Me.Lbl_Birthday.TabIndex = 21
        Me.Lbl_Birthday.Text = "1970/07/01"
        '
        'Lbl_Sex
        '
        Me.Lbl_Sex.AutoSize = True
        Me.Lbl_Sex.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Sex.Location = New System.Drawing.Point(394, 8)
        Me.Lbl_Sex.Name = "Lbl_Sex"
        Me.Lbl_Sex.Size = New System.Drawing.Size(28, 19)
        Me.Lbl_Sex.TabIndex = 20
        Me.Lbl_Sex.Text = "男"
        '
        'Lbl_Item3
        '
        Me.Lbl_Item3.Image = CType(resources.GetObject("Lbl_Item3.Image"), System.Drawing.Image)
        Me.Lbl_Item3.Location = New System.Drawing.Point(479, 5)
        Me.Lbl_Item3.Name = "Lbl_Item3"
        Me.Lbl_Item3.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item3.TabIndex = 19
        '
        'Lbl_Item2
        '
        Me.Lbl_Item2.Image = CType(resources.GetObject("Lbl_Item2.Image"), System.Drawing.Image)
        Me.Lbl_Item2.Location = New System.Drawing.Point(314, 5)
        Me.Lbl_Item2.Name = "Lbl_Item2"
        Me.Lbl_Item2.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item2.TabIndex = 18
        '
        'Lbl_Item1
        '
        Me.Lbl_Item1.Image = CType(resources.GetObject("Lbl_Item1.Image"), System.Drawing.Image)
        Me.Lbl_Item1.Location = New System.Drawing.Point(12, 5)
        Me.Lbl_Item1.Name = "Lbl_Item1"
        Me.Lbl_Item1.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item1.TabIndex = 16
        '
        'Lbl_Name
        '
        Me.Lbl_Name.AutoSize = True
        Me.Lbl_Name.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Name.Location = New System.Drawing.Point(93, 8)
        Me.Lbl_Name.Name = "Lbl_Name"
        Me.Lbl_Name.Size = New System.Drawing.Size(104, 19)
        Me.Lbl_Name.TabIndex = 17
        Me.Lbl_Name.Text = "健康　太郎"
        '
        'Pic_G2
        '
        Me.Pic_G2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Pic_G2.BackColor = System.Drawing.Color.White
        Me.Pic_G2.Location = New System.Drawing.Point(384, 36)
        Me.Pic_G2.Name = "Pic_G2"
        Me.Pic_G2.Size = New System.Drawing.Size(362, 245)
        Me.Pic_G2.TabIndex = 48
        Me.Pic_G2.TabStop = False
        '
        'Pic_G1
        '
        Me.Pic_G1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Pic_G1.BackColor = System.Drawing.Color.White
        Me.Pic_G1.Location = New System.Drawing.Point(12, 36)
        Me.Pic_G1.Name = "Pic_G1"
        Me.Pic_G1.Size = New System.Drawing.Size(362, 245)
        Me.Pic_G1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_G1.TabIndex = 47
        Me.Pic_G1.TabStop = False
        '
        'But_Print
        '
        Me.But_Print.BackColor = System.Drawing.SystemColors.Control
        Me.But_Print.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Print.Location = New System.Drawing.Point(707, 5)
        Me.But_Print.Name = "But_Print"
        Me.But_Print.Size = New System.Drawing.Size(38, 25)
        Me.But_Print.TabIndex = 49
        Me.But_Print.Text = "印刷"
        Me.But_Print.UseVisualStyleBackColor = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Frm_Print
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(758, 859)
        Me.Controls.Add(Me.But_Print)
        Me.Controls.Add(Me.DGrid_Health)
        Me.Controls.Add(Me.Pic_G2)
        Me.Controls.Add(Me.Pic_G1)
        Me.Controls.Add(Me.Lbl_Birthday)
        Me.Controls.Add(Me.Lbl_Sex)
        Me.Controls.Add(Me.Lbl_Item3)
        Me.Controls.Add(Me.Lbl_Item2)
        Me.Controls.Add(Me.Lbl_Item1)
        Me.Controls.Add(Me.Lbl_Name)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_Print"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "印刷プレビュー"
        CType(Me.DGrid_Health, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_G2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_G1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGrid_Health As System.Windows.Forms.DataGridView
    Friend WithEvents Lbl_Birthday As System.Windows.Forms.Label
    Friend WithEvents Lbl_Sex As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item3 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Name As System.Windows.Forms.Label
    Friend WithEvents Pic_G2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_G1 As System.Windows.Forms.PictureBox
    Friend WithEvents But_Print As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
End Class
End Namespace
