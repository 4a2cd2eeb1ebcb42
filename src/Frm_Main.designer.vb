Namespace HealthCare
Partial Class Frm_Main
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Main))
        Me.DGrid_Health = New System.Windows.Forms.DataGridView()
        Me.Lbl_Name = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Lbl_Age = New System.Windows.Forms.Label()
        Me.Cmb_StandardWeight = New System.Windows.Forms.ComboBox()
        Me.Lbl_Birthday = New System.Windows.Forms.Label()
        Me.Lbl_StandardWeightCalculation = New System.Windows.Forms.Label()
        Me.Lbl_StandardWeight = New System.Windows.Forms.Label()
        Me.Lbl_Sex = New System.Windows.Forms.Label()
        Me.Txt_Mokuhyou = New System.Windows.Forms.TextBox()
        Me.Pnl_Hantei = New System.Windows.Forms.Panel()
        Me.Pic_Hyoujyun = New System.Windows.Forms.PictureBox()
        Me.Pic_Yase = New System.Windows.Forms.PictureBox()
        Me.Pic_Kata = New System.Windows.Forms.PictureBox()
        Me.Pic_Himan = New System.Windows.Forms.PictureBox()
        Me.Pic_Kakure = New System.Windows.Forms.PictureBox()
        Me.Pic_Hantei = New System.Windows.Forms.PictureBox()
        Me.DtePic_Date = New System.Windows.Forms.DateTimePicker()
        Me.Txt_Weight1 = New System.Windows.Forms.TextBox()
        Me.Txt_BodyFatPer1 = New System.Windows.Forms.TextBox()
        Me.Lbl_BMI = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.But_Graph = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Cmb_SearchYM = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Rad_Other = New System.Windows.Forms.RadioButton()
        Me.Rad_ALL = New System.Windows.Forms.RadioButton()
        Me.But_Delete = New System.Windows.Forms.Button()
        Me.Rad_Year = New System.Windows.Forms.RadioButton()
        Me.Rad_Month = New System.Windows.Forms.RadioButton()
        Me.Txt_Memo = New System.Windows.Forms.TextBox()
        Me.Lbl_Hantei = New System.Windows.Forms.Label()
        Me.Lbl_Himando = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Pic_Graph1 = New System.Windows.Forms.PictureBox()
        Me.Pic_Graph2 = New System.Windows.Forms.PictureBox()
        Me.Lbl_MokuhyouTanni = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Txt_Weight = New System.Windows.Forms.NumericUpDown()
        Me.Txt_BodyFatPer = New System.Windows.Forms.NumericUpDown()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Lbl_Taishibouryou = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Pic_Mokuhyou = New System.Windows.Forms.PictureBox()
        Me.But_MokuhyouSet = New System.Windows.Forms.Button()
        Me.Lbl_MokuhyouData = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.But_Output = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.But_Print = New System.Windows.Forms.Button()
        Me.But_Mail = New System.Windows.Forms.Button()
        Me.But_GraphSetting = New System.Windows.Forms.Button()
        Me.But_Save = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Lbl_Item4 = New System.Windows.Forms.Label()
        Me.Lbl_Item3 = New System.Windows.Forms.Label()
        Me.Lbl_Item2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Lbl_Item1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.But_Hantei = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lbl_IjiTaijyuu = New System.Windows.Forms.Label()
        Me.Txt_Stand = New System.Windows.Forms.NumericUpDown()
        Me.Pic_ImgView = New System.Windows.Forms.PictureBox()
        CType(Me.DGrid_Health, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pnl_Hantei.SuspendLayout()
        CType(Me.Pic_Hyoujyun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Yase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Kata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Himan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Kakure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Hantei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Pic_Graph1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Graph2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt_Weight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt_BodyFatPer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Mokuhyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt_Stand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_ImgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGrid_Health
        '
        Me.DGrid_Health.AllowUserToAddRows = False
        Me.DGrid_Health.AllowUserToDeleteRows = False
        Me.DGrid_Health.AllowUserToResizeRows = False
        Me.DGrid_Health.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGrid_Health.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGrid_Health.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGrid_Health.GridColor = System.Drawing.Color.Black
        Me.DGrid_Health.Location = New System.Drawing.Point(4, 474)
        Me.DGrid_Health.MultiSelect = False
        Me.DGrid_Health.Name = "DGrid_Health"
        Me.DGrid_Health.RowHeadersVisible = False
        Me.DGrid_Health.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DGrid_Health.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGrid_Health.RowTemplate.Height = 21
        Me.DGrid_Health.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGrid_Health.Size = New System.Drawing.Size(467, 237)
        Me.DGrid_Health.TabIndex = 10
        '
        'Lbl_Name
        '
        Me.Lbl_Name.AutoSize = True
        Me.Lbl_Name.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Name.Location = New System.Drawing.Point(86, 31)
        Me.Lbl_Name.Name = "Lbl_Name"
        Me.Lbl_Name.Size = New System.Drawing.Size(104, 19)
        Me.Lbl_Name.TabIndex = 10
        Me.Lbl_Name.Text = "健康　太郎"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(182, 113)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 19)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "cm"
        '
        'Lbl_Age
        '
        Me.Lbl_Age.AutoSize = True
        Me.Lbl_Age.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Age.Location = New System.Drawing.Point(348, 84)
        Me.Lbl_Age.Name = "Lbl_Age"
        Me.Lbl_Age.Size = New System.Drawing.Size(37, 19)
        Me.Lbl_Age.TabIndex = 16
        Me.Lbl_Age.Text = "37"
        '
        'Cmb_StandardWeight
        '
        Me.Cmb_StandardWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_StandardWeight.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_StandardWeight.FormattingEnabled = True
        Me.Cmb_StandardWeight.Items.AddRange(New Object() {"BMI法", "ローレル指数", "日本式"})
        Me.Cmb_StandardWeight.Location = New System.Drawing.Point(352, 58)
        Me.Cmb_StandardWeight.Name = "Cmb_StandardWeight"
        Me.Cmb_StandardWeight.Size = New System.Drawing.Size(117, 21)
        Me.Cmb_StandardWeight.TabIndex = 13
        Me.Cmb_StandardWeight.Visible = False
        '
        'Lbl_Birthday
        '
        Me.Lbl_Birthday.AutoSize = True
        Me.Lbl_Birthday.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Birthday.Location = New System.Drawing.Point(83, 84)
        Me.Lbl_Birthday.Name = "Lbl_Birthday"
        Me.Lbl_Birthday.Size = New System.Drawing.Size(141, 19)
        Me.Lbl_Birthday.TabIndex = 15
        Me.Lbl_Birthday.Text = "1970/07/01"
        '
        'Lbl_StandardWeightCalculation
        '
        Me.Lbl_StandardWeightCalculation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbl_StandardWeightCalculation.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl_StandardWeightCalculation.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_StandardWeightCalculation.Location = New System.Drawing.Point(370, 33)
        Me.Lbl_StandardWeightCalculation.Name = "Lbl_StandardWeightCalculation"
        Me.Lbl_StandardWeightCalculation.Size = New System.Drawing.Size(104, 16)
        Me.Lbl_StandardWeightCalculation.TabIndex = 42
        Me.Lbl_StandardWeightCalculation.Text = "標準体重計算方法の説明文"
        Me.Lbl_StandardWeightCalculation.Visible = False
        '
        'Lbl_StandardWeight
        '
        Me.Lbl_StandardWeight.AutoSize = True
        Me.Lbl_StandardWeight.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_StandardWeight.Location = New System.Drawing.Point(348, 113)
        Me.Lbl_StandardWeight.Name = "Lbl_StandardWeight"
        Me.Lbl_StandardWeight.Size = New System.Drawing.Size(37, 19)
        Me.Lbl_StandardWeight.TabIndex = 26
        Me.Lbl_StandardWeight.Text = "26"
        '
        'Lbl_Sex
        '
        Me.Lbl_Sex.AutoSize = True
        Me.Lbl_Sex.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Sex.Location = New System.Drawing.Point(86, 58)
        Me.Lbl_Sex.Name = "Lbl_Sex"
        Me.Lbl_Sex.Size = New System.Drawing.Size(28, 19)
        Me.Lbl_Sex.TabIndex = 14
        Me.Lbl_Sex.Text = "男"
        '
        'Txt_Mokuhyou
        '
        Me.Txt_Mokuhyou.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Mokuhyou.Location = New System.Drawing.Point(358, 4)
        Me.Txt_Mokuhyou.Name = "Txt_Mokuhyou"
        Me.Txt_Mokuhyou.ReadOnly = True
        Me.Txt_Mokuhyou.Size = New System.Drawing.Size(76, 22)
        Me.Txt_Mokuhyou.TabIndex = 18
        Me.Txt_Mokuhyou.TabStop = False
        Me.Txt_Mokuhyou.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pnl_Hantei
        '
        Me.Pnl_Hantei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pnl_Hantei.BackColor = System.Drawing.Color.White
        Me.Pnl_Hantei.Controls.Add(Me.Pic_Hyoujyun)
        Me.Pnl_Hantei.Controls.Add(Me.Pic_Yase)
        Me.Pnl_Hantei.Controls.Add(Me.Pic_Kata)
        Me.Pnl_Hantei.Controls.Add(Me.Pic_Himan)
        Me.Pnl_Hantei.Controls.Add(Me.Pic_Kakure)
        Me.Pnl_Hantei.Controls.Add(Me.Pic_Hantei)
        Me.Pnl_Hantei.Location = New System.Drawing.Point(479, 1)
        Me.Pnl_Hantei.Name = "Pnl_Hantei"
        Me.Pnl_Hantei.Size = New System.Drawing.Size(463, 304)
        Me.Pnl_Hantei.TabIndex = 13
        '
        'Pic_Hyoujyun
        '
        Me.Pic_Hyoujyun.Image = Global.My.Resources.Resources.標準_対象外
        Me.Pic_Hyoujyun.Location = New System.Drawing.Point(215, 141)
        Me.Pic_Hyoujyun.Name = "Pic_Hyoujyun"
        Me.Pic_Hyoujyun.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Pic_Hyoujyun.Size = New System.Drawing.Size(76, 83)
        Me.Pic_Hyoujyun.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_Hyoujyun.TabIndex = 18
        Me.Pic_Hyoujyun.TabStop = False
        '
        'Pic_Yase
        '
        Me.Pic_Yase.Image = Global.My.Resources.Resources.やせ_対象外
        Me.Pic_Yase.Location = New System.Drawing.Point(136, 141)
        Me.Pic_Yase.Name = "Pic_Yase"
        Me.Pic_Yase.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Pic_Yase.Size = New System.Drawing.Size(76, 83)
        Me.Pic_Yase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_Yase.TabIndex = 17
        Me.Pic_Yase.TabStop = False
        '
        'Pic_Kata
        '
        Me.Pic_Kata.Image = Global.My.Resources.Resources.かた太り_対象外
        Me.Pic_Kata.Location = New System.Drawing.Point(295, 141)
        Me.Pic_Kata.Name = "Pic_Kata"
        Me.Pic_Kata.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Pic_Kata.Size = New System.Drawing.Size(155, 83)
        Me.Pic_Kata.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_Kata.TabIndex = 16
        Me.Pic_Kata.TabStop = False
        '
        'Pic_Himan
        '
        Me.Pic_Himan.Image = CType(resources.GetObject("Pic_Himan.Image"), System.Drawing.Image)
        Me.Pic_Himan.Location = New System.Drawing.Point(295, 54)
        Me.Pic_Himan.Name = "Pic_Himan"
        Me.Pic_Himan.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Pic_Himan.Size = New System.Drawing.Size(155, 83)
        Me.Pic_Himan.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_Himan.TabIndex = 15
        Me.Pic_Himan.TabStop = False
        '
        'Pic_Kakure
        '
        Me.Pic_Kakure.Image = Global.My.Resources.Resources.かくれ肥満_対象外
        Me.Pic_Kakure.Location = New System.Drawing.Point(136, 54)
        Me.Pic_Kakure.Name = "Pic_Kakure"
        Me.Pic_Kakure.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Pic_Kakure.Size = New System.Drawing.Size(155, 83)
        Me.Pic_Kakure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_Kakure.TabIndex = 14
        Me.Pic_Kakure.TabStop = False
        '
        'Pic_Hantei
        '
        Me.Pic_Hantei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pic_Hantei.Image = Global.My.Resources.Resources.分類_男_フォーマット
        Me.Pic_Hantei.Location = New System.Drawing.Point(3, 3)
        Me.Pic_Hantei.Name = "Pic_Hantei"
        Me.Pic_Hantei.Size = New System.Drawing.Size(457, 298)
        Me.Pic_Hantei.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_Hantei.TabIndex = 12
        Me.Pic_Hantei.TabStop = False
        '
        'DtePic_Date
        '
        Me.DtePic_Date.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DtePic_Date.Location = New System.Drawing.Point(90, 138)
        Me.DtePic_Date.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DtePic_Date.Name = "DtePic_Date"
        Me.DtePic_Date.Size = New System.Drawing.Size(172, 22)
        Me.DtePic_Date.TabIndex = 0
        Me.DtePic_Date.Value = New Date(2012, 2, 29, 0, 0, 0, 0)
        '
        'Txt_Weight1
        '
        Me.Txt_Weight1.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Weight1.Location = New System.Drawing.Point(238, 217)
        Me.Txt_Weight1.Name = "Txt_Weight1"
        Me.Txt_Weight1.Size = New System.Drawing.Size(89, 22)
        Me.Txt_Weight1.TabIndex = 15
        Me.Txt_Weight1.Visible = False
        '
        'Txt_BodyFatPer1
        '
        Me.Txt_BodyFatPer1.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_BodyFatPer1.Location = New System.Drawing.Point(238, 243)
        Me.Txt_BodyFatPer1.Name = "Txt_BodyFatPer1"
        Me.Txt_BodyFatPer1.Size = New System.Drawing.Size(89, 22)
        Me.Txt_BodyFatPer1.TabIndex = 16
        Me.Txt_BodyFatPer1.Visible = False
        '
        'Lbl_BMI
        '
        Me.Lbl_BMI.AutoSize = True
        Me.Lbl_BMI.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_BMI.Location = New System.Drawing.Point(86, 192)
        Me.Lbl_BMI.Name = "Lbl_BMI"
        Me.Lbl_BMI.Size = New System.Drawing.Size(37, 19)
        Me.Lbl_BMI.TabIndex = 19
        Me.Lbl_BMI.Text = "26"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'But_Graph
        '
        Me.But_Graph.AutoSize = True
        Me.But_Graph.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Graph.Image = Global.My.Resources.Resources.Graph
        Me.But_Graph.Location = New System.Drawing.Point(409, 93)
        Me.But_Graph.Name = "But_Graph"
        Me.But_Graph.Size = New System.Drawing.Size(60, 60)
        Me.But_Graph.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.But_Graph, "過去1年間の月平均体重グラフ表示")
        Me.But_Graph.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Cmb_SearchYM)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Rad_Other)
        Me.Panel3.Controls.Add(Me.Rad_ALL)
        Me.Panel3.Controls.Add(Me.But_Delete)
        Me.Panel3.Controls.Add(Me.Rad_Year)
        Me.Panel3.Controls.Add(Me.Rad_Month)
        Me.Panel3.Location = New System.Drawing.Point(4, 430)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(467, 41)
        Me.Panel3.TabIndex = 9
        '
        'Cmb_SearchYM
        '
        Me.Cmb_SearchYM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_SearchYM.Enabled = False
        Me.Cmb_SearchYM.FormattingEnabled = True
        Me.Cmb_SearchYM.Location = New System.Drawing.Point(344, 17)
        Me.Cmb_SearchYM.Name = "Cmb_SearchYM"
        Me.Cmb_SearchYM.Size = New System.Drawing.Size(71, 20)
        Me.Cmb_SearchYM.TabIndex = 43
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(416, 16)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "一覧表示条件"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Rad_Other
        '
        Me.Rad_Other.AutoSize = True
        Me.Rad_Other.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Rad_Other.Location = New System.Drawing.Point(269, 19)
        Me.Rad_Other.Name = "Rad_Other"
        Me.Rad_Other.Size = New System.Drawing.Size(77, 17)
        Me.Rad_Other.TabIndex = 41
        Me.Rad_Other.Text = "年月指定"
        Me.Rad_Other.UseVisualStyleBackColor = True
        '
        'Rad_ALL
        '
        Me.Rad_ALL.AutoSize = True
        Me.Rad_ALL.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Rad_ALL.Location = New System.Drawing.Point(199, 19)
        Me.Rad_ALL.Name = "Rad_ALL"
        Me.Rad_ALL.Size = New System.Drawing.Size(51, 17)
        Me.Rad_ALL.TabIndex = 3
        Me.Rad_ALL.Text = "全て"
        Me.Rad_ALL.UseVisualStyleBackColor = True
        '
        'But_Delete
        '
        Me.But_Delete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_Delete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.But_Delete.ForeColor = System.Drawing.SystemColors.Control
        Me.But_Delete.Image = Global.My.Resources.Resources.Delete
        Me.But_Delete.Location = New System.Drawing.Point(421, -2)
        Me.But_Delete.Name = "But_Delete"
        Me.But_Delete.Size = New System.Drawing.Size(44, 41)
        Me.But_Delete.TabIndex = 40
        Me.But_Delete.UseVisualStyleBackColor = True
        '
        'Rad_Year
        '
        Me.Rad_Year.AutoSize = True
        Me.Rad_Year.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Rad_Year.Location = New System.Drawing.Point(100, 19)
        Me.Rad_Year.Name = "Rad_Year"
        Me.Rad_Year.Size = New System.Drawing.Size(74, 17)
        Me.Rad_Year.TabIndex = 2
        Me.Rad_Year.Text = "過去1年"
        Me.Rad_Year.UseVisualStyleBackColor = True
        '
        'Rad_Month
        '
        Me.Rad_Month.AutoSize = True
        Me.Rad_Month.Checked = True
        Me.Rad_Month.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Rad_Month.Location = New System.Drawing.Point(6, 19)
        Me.Rad_Month.Name = "Rad_Month"
        Me.Rad_Month.Size = New System.Drawing.Size(74, 17)
        Me.Rad_Month.TabIndex = 0
        Me.Rad_Month.TabStop = True
        Me.Rad_Month.Text = "過去1月"
        Me.Rad_Month.UseVisualStyleBackColor = True
        '
        'Txt_Memo
        '
        Me.Txt_Memo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txt_Memo.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Memo.Location = New System.Drawing.Point(90, 280)
        Me.Txt_Memo.Multiline = True
        Me.Txt_Memo.Name = "Txt_Memo"
        Me.Txt_Memo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txt_Memo.Size = New System.Drawing.Size(381, 144)
        Me.Txt_Memo.TabIndex = 3
        '
        'Lbl_Hantei
        '
        Me.Lbl_Hantei.AutoSize = True
        Me.Lbl_Hantei.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Hantei.Location = New System.Drawing.Point(86, 246)
        Me.Lbl_Hantei.Name = "Lbl_Hantei"
        Me.Lbl_Hantei.Size = New System.Drawing.Size(104, 19)
        Me.Lbl_Hantei.TabIndex = 37
        Me.Lbl_Hantei.Text = "かくれ肥満"
        '
        'Lbl_Himando
        '
        Me.Lbl_Himando.AutoSize = True
        Me.Lbl_Himando.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Himando.Location = New System.Drawing.Point(86, 219)
        Me.Lbl_Himando.Name = "Lbl_Himando"
        Me.Lbl_Himando.Size = New System.Drawing.Size(80, 19)
        Me.Lbl_Himando.TabIndex = 38
        Me.Lbl_Himando.Text = "肥満1度"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(479, 308)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Pic_Graph1)
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Panel1MinSize = 150
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Pic_Graph2)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Panel2MinSize = 150
        Me.SplitContainer1.Size = New System.Drawing.Size(463, 403)
        Me.SplitContainer1.SplitterDistance = 220
        Me.SplitContainer1.TabIndex = 46
        '
        'Pic_Graph1
        '
        Me.Pic_Graph1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pic_Graph1.BackColor = System.Drawing.Color.White
        Me.Pic_Graph1.Location = New System.Drawing.Point(0, 3)
        Me.Pic_Graph1.Name = "Pic_Graph1"
        Me.Pic_Graph1.Size = New System.Drawing.Size(463, 214)
        Me.Pic_Graph1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_Graph1.TabIndex = 43
        Me.Pic_Graph1.TabStop = False
        '
        'Pic_Graph2
        '
        Me.Pic_Graph2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pic_Graph2.BackColor = System.Drawing.Color.White
        Me.Pic_Graph2.Location = New System.Drawing.Point(0, 3)
        Me.Pic_Graph2.Name = "Pic_Graph2"
        Me.Pic_Graph2.Size = New System.Drawing.Size(463, 176)
        Me.Pic_Graph2.TabIndex = 45
        Me.Pic_Graph2.TabStop = False
        '
        'Lbl_MokuhyouTanni
        '
        Me.Lbl_MokuhyouTanni.AutoSize = True
        Me.Lbl_MokuhyouTanni.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_MokuhyouTanni.Location = New System.Drawing.Point(439, 7)
        Me.Lbl_MokuhyouTanni.Name = "Lbl_MokuhyouTanni"
        Me.Lbl_MokuhyouTanni.Size = New System.Drawing.Size(32, 19)
        Me.Lbl_MokuhyouTanni.TabIndex = 47
        Me.Lbl_MokuhyouTanni.Text = "kg"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(182, 167)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 19)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "kg"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(444, 167)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(27, 19)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "%"
        '
        'Txt_Weight
        '
        Me.Txt_Weight.DecimalPlaces = 1
        Me.Txt_Weight.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_Weight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Txt_Weight.Location = New System.Drawing.Point(90, 167)
        Me.Txt_Weight.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Txt_Weight.Name = "Txt_Weight"
        Me.Txt_Weight.Size = New System.Drawing.Size(89, 22)
        Me.Txt_Weight.TabIndex = 1
        Me.Txt_Weight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt_BodyFatPer
        '
        Me.Txt_BodyFatPer.DecimalPlaces = 1
        Me.Txt_BodyFatPer.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_BodyFatPer.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Txt_BodyFatPer.Location = New System.Drawing.Point(352, 166)
        Me.Txt_BodyFatPer.Name = "Txt_BodyFatPer"
        Me.Txt_BodyFatPer.Size = New System.Drawing.Size(89, 22)
        Me.Txt_BodyFatPer.TabIndex = 2
        Me.Txt_BodyFatPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Lbl_Taishibouryou
        '
        Me.Lbl_Taishibouryou.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Taishibouryou.Location = New System.Drawing.Point(348, 192)
        Me.Lbl_Taishibouryou.Name = "Lbl_Taishibouryou"
        Me.Lbl_Taishibouryou.Size = New System.Drawing.Size(93, 19)
        Me.Lbl_Taishibouryou.TabIndex = 58
        Me.Lbl_Taishibouryou.Text = "26"
        Me.Lbl_Taishibouryou.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(444, 192)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 19)
        Me.Label18.TabIndex = 59
        Me.Label18.Text = "kg"
        '
        'Pic_Mokuhyou
        '
        Me.Pic_Mokuhyou.Image = Global.My.Resources.Resources._目指せダイエット
        Me.Pic_Mokuhyou.Location = New System.Drawing.Point(84, 1)
        Me.Pic_Mokuhyou.Name = "Pic_Mokuhyou"
        Me.Pic_Mokuhyou.Size = New System.Drawing.Size(160, 27)
        Me.Pic_Mokuhyou.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_Mokuhyou.TabIndex = 63
        Me.Pic_Mokuhyou.TabStop = False
        '
        'But_MokuhyouSet
        '
        Me.But_MokuhyouSet.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_MokuhyouSet.Image = CType(resources.GetObject("But_MokuhyouSet.Image"), System.Drawing.Image)
        Me.But_MokuhyouSet.Location = New System.Drawing.Point(4, 1)
        Me.But_MokuhyouSet.Name = "But_MokuhyouSet"
        Me.But_MokuhyouSet.Size = New System.Drawing.Size(74, 27)
        Me.But_MokuhyouSet.TabIndex = 11
        Me.But_MokuhyouSet.UseVisualStyleBackColor = True
        '
        'Lbl_MokuhyouData
        '
        Me.Lbl_MokuhyouData.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_MokuhyouData.Image = Global.My.Resources.Resources._目標体重
        Me.Lbl_MokuhyouData.Location = New System.Drawing.Point(250, 4)
        Me.Lbl_MokuhyouData.Name = "Lbl_MokuhyouData"
        Me.Lbl_MokuhyouData.Size = New System.Drawing.Size(102, 24)
        Me.Lbl_MokuhyouData.TabIndex = 61
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.Location = New System.Drawing.Point(271, 192)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 24)
        Me.Label17.TabIndex = 57
        '
        'But_Output
        '
        Me.But_Output.AutoSize = True
        Me.But_Output.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Output.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_Output.ForeColor = System.Drawing.Color.RoyalBlue
        Me.But_Output.Image = Global.My.Resources.Resources.Output_
        Me.But_Output.Location = New System.Drawing.Point(15, 368)
        Me.But_Output.Name = "But_Output"
        Me.But_Output.Size = New System.Drawing.Size(55, 55)
        Me.But_Output.TabIndex = 54
        Me.But_Output.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Image = CType(resources.GetObject("Label16.Image"), System.Drawing.Image)
        Me.Label16.Location = New System.Drawing.Point(260, 57)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(92, 24)
        Me.Label16.TabIndex = 56
        Me.Label16.Visible = False
        '
        'But_Print
        '
        Me.But_Print.AutoSize = True
        Me.But_Print.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Print.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_Print.ForeColor = System.Drawing.Color.OrangeRed
        Me.But_Print.Image = Global.My.Resources.Resources.Printer_
        Me.But_Print.Location = New System.Drawing.Point(414, 217)
        Me.But_Print.Name = "But_Print"
        Me.But_Print.Size = New System.Drawing.Size(55, 55)
        Me.But_Print.TabIndex = 7
        Me.But_Print.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Print.UseVisualStyleBackColor = True
        '
        'But_Mail
        '
        Me.But_Mail.Image = Global.My.Resources.Resources.Mail
        Me.But_Mail.Location = New System.Drawing.Point(15, 307)
        Me.But_Mail.Name = "But_Mail"
        Me.But_Mail.Size = New System.Drawing.Size(55, 55)
        Me.But_Mail.TabIndex = 53
        Me.But_Mail.UseVisualStyleBackColor = True
        Me.But_Mail.Visible = False
        '
        'But_GraphSetting
        '
        Me.But_GraphSetting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_GraphSetting.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_GraphSetting.ForeColor = System.Drawing.Color.RoyalBlue
        Me.But_GraphSetting.Image = Global.My.Resources.Resources.GraphSetting_2D_String
        Me.But_GraphSetting.Location = New System.Drawing.Point(345, 217)
        Me.But_GraphSetting.Name = "But_GraphSetting"
        Me.But_GraphSetting.Size = New System.Drawing.Size(55, 55)
        Me.But_GraphSetting.TabIndex = 6
        Me.But_GraphSetting.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_GraphSetting.UseVisualStyleBackColor = True
        '
        'But_Save
        '
        Me.But_Save.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Save.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_Save.ForeColor = System.Drawing.Color.ForestGreen
        Me.But_Save.Image = CType(resources.GetObject("But_Save.Image"), System.Drawing.Image)
        Me.But_Save.Location = New System.Drawing.Point(276, 217)
        Me.But_Save.Name = "But_Save"
        Me.But_Save.Size = New System.Drawing.Size(55, 55)
        Me.But_Save.TabIndex = 5
        Me.But_Save.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Save.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.Location = New System.Drawing.Point(271, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 24)
        Me.Label6.TabIndex = 25
        '
        'Lbl_Item4
        '
        Me.Lbl_Item4.Image = CType(resources.GetObject("Lbl_Item4.Image"), System.Drawing.Image)
        Me.Lbl_Item4.Location = New System.Drawing.Point(270, 84)
        Me.Lbl_Item4.Name = "Lbl_Item4"
        Me.Lbl_Item4.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item4.TabIndex = 13
        '
        'Lbl_Item3
        '
        Me.Lbl_Item3.Image = CType(resources.GetObject("Lbl_Item3.Image"), System.Drawing.Image)
        Me.Lbl_Item3.Location = New System.Drawing.Point(6, 84)
        Me.Lbl_Item3.Name = "Lbl_Item3"
        Me.Lbl_Item3.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item3.TabIndex = 12
        '
        'Lbl_Item2
        '
        Me.Lbl_Item2.Image = CType(resources.GetObject("Lbl_Item2.Image"), System.Drawing.Image)
        Me.Lbl_Item2.Location = New System.Drawing.Point(6, 57)
        Me.Lbl_Item2.Name = "Lbl_Item2"
        Me.Lbl_Item2.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item2.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Image = CType(resources.GetObject("Label10.Image"), System.Drawing.Image)
        Me.Label10.Location = New System.Drawing.Point(7, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 24)
        Me.Label10.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(6, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 24)
        Me.Label3.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.Location = New System.Drawing.Point(6, 219)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 24)
        Me.Label9.TabIndex = 34
        '
        'Lbl_Item1
        '
        Me.Lbl_Item1.Image = CType(resources.GetObject("Lbl_Item1.Image"), System.Drawing.Image)
        Me.Lbl_Item1.Location = New System.Drawing.Point(5, 30)
        Me.Lbl_Item1.Name = "Lbl_Item1"
        Me.Lbl_Item1.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item1.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.Location = New System.Drawing.Point(6, 246)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 24)
        Me.Label8.TabIndex = 33
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.Location = New System.Drawing.Point(6, 138)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 24)
        Me.Label7.TabIndex = 31
        '
        'But_Hantei
        '
        Me.But_Hantei.AutoSize = True
        Me.But_Hantei.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Hantei.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_Hantei.ForeColor = System.Drawing.Color.OrangeRed
        Me.But_Hantei.Image = Global.My.Resources.Resources.Hantei_String
        Me.But_Hantei.Location = New System.Drawing.Point(207, 217)
        Me.But_Hantei.Name = "But_Hantei"
        Me.But_Hantei.Size = New System.Drawing.Size(55, 55)
        Me.But_Hantei.TabIndex = 4
        Me.But_Hantei.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Hantei.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(6, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 24)
        Me.Label5.TabIndex = 24
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(271, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 24)
        Me.Label2.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(6, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 24)
        Me.Label1.TabIndex = 20
        '
        'Lbl_IjiTaijyuu
        '
        Me.Lbl_IjiTaijyuu.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_IjiTaijyuu.Location = New System.Drawing.Point(260, 33)
        Me.Lbl_IjiTaijyuu.Name = "Lbl_IjiTaijyuu"
        Me.Lbl_IjiTaijyuu.Size = New System.Drawing.Size(102, 24)
        Me.Lbl_IjiTaijyuu.TabIndex = 64
        Me.Lbl_IjiTaijyuu.Text = "150.0kg"
        Me.Lbl_IjiTaijyuu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Txt_Stand
        '
        Me.Txt_Stand.DecimalPlaces = 1
        Me.Txt_Stand.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_Stand.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Txt_Stand.Location = New System.Drawing.Point(90, 112)
        Me.Txt_Stand.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Txt_Stand.Name = "Txt_Stand"
        Me.Txt_Stand.Size = New System.Drawing.Size(89, 22)
        Me.Txt_Stand.TabIndex = 12
        Me.Txt_Stand.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Pic_ImgView
        '
        Me.Pic_ImgView.Location = New System.Drawing.Point(390, 33)
        Me.Pic_ImgView.Name = "Pic_ImgView"
        Me.Pic_ImgView.Size = New System.Drawing.Size(79, 46)
        Me.Pic_ImgView.TabIndex = 65
        Me.Pic_ImgView.TabStop = False
        '
        'Frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(950, 711)
        Me.Controls.Add(Me.Pic_ImgView)
        Me.Controls.Add(Me.Txt_Stand)
        Me.Controls.Add(Me.Lbl_IjiTaijyuu)
        Me.Controls.Add(Me.Pic_Mokuhyou)
        Me.Controls.Add(Me.But_MokuhyouSet)
        Me.Controls.Add(Me.Lbl_MokuhyouData)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Lbl_Taishibouryou)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Cmb_StandardWeight)
        Me.Controls.Add(Me.But_Output)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.But_Print)
        Me.Controls.Add(Me.But_Mail)
        Me.Controls.Add(Me.Txt_BodyFatPer)
        Me.Controls.Add(Me.Txt_Weight)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.But_GraphSetting)
        Me.Controls.Add(Me.Lbl_Age)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Lbl_Birthday)
        Me.Controls.Add(Me.Lbl_MokuhyouTanni)
        Me.Controls.Add(Me.Lbl_StandardWeightCalculation)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.But_Graph)
        Me.Controls.Add(Me.Lbl_StandardWeight)
        Me.Controls.Add(Me.But_Save)
        Me.Controls.Add(Me.Lbl_Sex)
        Me.Controls.Add(Me.Lbl_Himando)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Lbl_Hantei)
        Me.Controls.Add(Me.Lbl_Item4)
        Me.Controls.Add(Me.Txt_Memo)
        Me.Controls.Add(Me.Lbl_Item3)
        Me.Controls.Add(Me.Lbl_Item2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Lbl_Item1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Lbl_Name)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Txt_Mokuhyou)
        Me.Controls.Add(Me.But_Hantei)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Lbl_BMI)
        Me.Controls.Add(Me.Txt_BodyFatPer1)
        Me.Controls.Add(Me.Txt_Weight1)
        Me.Controls.Add(Me.DtePic_Date)
        Me.Controls.Add(Me.Pnl_Hantei)
        Me.Controls.Add(Me.DGrid_Health)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(958, 738)
        Me.Name = "Frm_Main"
        Me.Text = "体重管理メイン画面"
        CType(Me.DGrid_Health, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pnl_Hantei.ResumeLayout(False)
        Me.Pnl_Hantei.PerformLayout()
        CType(Me.Pic_Hyoujyun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Yase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Kata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Himan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Kakure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Hantei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Pic_Graph1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Graph2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt_Weight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt_BodyFatPer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Mokuhyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt_Stand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_ImgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
End Namespace
