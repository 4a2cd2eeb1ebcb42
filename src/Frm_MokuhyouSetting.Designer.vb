Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_MokuhyouSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_MokuhyouSetting))
        Me.Txt_BasisMemo = New System.Windows.Forms.TextBox
        Me.Txt_Weight = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.Cmb_MokuhyouSet = New System.Windows.Forms.ComboBox
        Me.Txt_BodyFatPer = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.Txt_IjiHanni = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.But_Cancel = New System.Windows.Forms.Button
        Me.But_OK = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Txt_Mokuhyou = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.Txt_Stand = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Cmb_StandardWeight = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Lbl_StandardWeight = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.But_Set = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.But_1Year = New System.Windows.Forms.Button
        Me.Lbl_Kikan = New System.Windows.Forms.Label
        Me.DtePic_Date = New System.Windows.Forms.DateTimePicker
        Me.Cmb_Kikan = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Lbe_Hanni = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Lbl_StandardWeightCalculation = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Lbl_Item1 = New System.Windows.Forms.Label
        Me.Lbl_Name = New System.Windows.Forms.Label
        Me.But_6Month = New System.Windows.Forms.Button
        Me.But_1Month = New System.Windows.Forms.Button
        Me.But_1Week = New System.Windows.Forms.Button
        CType(Me.Txt_Weight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt_BodyFatPer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt_IjiHanni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt_Mokuhyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt_Stand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Txt_BasisMemo
        '
        Me.Txt_BasisMemo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txt_BasisMemo.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_BasisMemo.Location = New System.Drawing.Point(135, 441)
        Me.Txt_BasisMemo.Name = "Txt_BasisMemo"
        Me.Txt_BasisMemo.Size = New System.Drawing.Size(790, 22)
        Me.Txt_BasisMemo.TabIndex = 42
        '
        'Txt_Weight
        '
        Me.Txt_Weight.DecimalPlaces = 1
        Me.Txt_Weight.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_Weight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Txt_Weight.Location = New System.Drawing.Point(124, 68)
        Me.Txt_Weight.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Txt_Weight.Name = "Txt_Weight"
        Me.Txt_Weight.Size = New System.Drawing.Size(89, 22)
        Me.Txt_Weight.TabIndex = 54
        Me.Txt_Weight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(216, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 19)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "kg"
        '
        'Cmb_MokuhyouSet
        '
        Me.Cmb_MokuhyouSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_MokuhyouSet.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_MokuhyouSet.FormattingEnabled = True
        Me.Cmb_MokuhyouSet.Items.AddRange(New Object() {"ダイエット", "現状維持", "体脂肪率減少", "きままに管理"})
        Me.Cmb_MokuhyouSet.Location = New System.Drawing.Point(89, 9)
        Me.Cmb_MokuhyouSet.Name = "Cmb_MokuhyouSet"
        Me.Cmb_MokuhyouSet.Size = New System.Drawing.Size(266, 24)
        Me.Cmb_MokuhyouSet.TabIndex = 56
        '
        'Txt_BodyFatPer
        '
        Me.Txt_BodyFatPer.DecimalPlaces = 1
        Me.Txt_BodyFatPer.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_BodyFatPer.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Txt_BodyFatPer.Location = New System.Drawing.Point(124, 105)
        Me.Txt_BodyFatPer.Name = "Txt_BodyFatPer"
        Me.Txt_BodyFatPer.Size = New System.Drawing.Size(89, 22)
        Me.Txt_BodyFatPer.TabIndex = 60
        Me.Txt_BodyFatPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(216, 107)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(27, 19)
        Me.Label15.TabIndex = 59
        Me.Label15.Text = "%"
        '
        'Txt_IjiHanni
        '
        Me.Txt_IjiHanni.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_IjiHanni.Location = New System.Drawing.Point(124, 167)
        Me.Txt_IjiHanni.Name = "Txt_IjiHanni"
        Me.Txt_IjiHanni.Size = New System.Drawing.Size(89, 22)
        Me.Txt_IjiHanni.TabIndex = 63
        Me.Txt_IjiHanni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(216, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 19)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "%"
        '
        'But_Cancel
        '
        Me.But_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Cancel.Image = My.Resources.Resources.Graph_Cancel_String
        Me.But_Cancel.Location = New System.Drawing.Point(871, 475)
        Me.But_Cancel.Name = "But_Cancel"
        Me.But_Cancel.Size = New System.Drawing.Size(55, 55)
        Me.But_Cancel.TabIndex = 67
        Me.But_Cancel.UseVisualStyleBackColor = True
        '
        'But_OK
        '
        Me.But_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_OK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_OK.Image = My.Resources.Resources.Graph_OK_String
        Me.But_OK.Location = New System.Drawing.Point(807, 475)
        Me.But_OK.Name = "But_OK"
        Me.But_OK.Size = New System.Drawing.Size(55, 55)
        Me.But_OK.TabIndex = 66
        Me.But_OK.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(16, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 24)
        Me.Label5.TabIndex = 61
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(16, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 24)
        Me.Label3.TabIndex = 58
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(12, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 24)
        Me.Label2.TabIndex = 57
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(27, 441)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 24)
        Me.Label1.TabIndex = 55
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(16, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 24)
        Me.Label4.TabIndex = 52
        '
        'Txt_Mokuhyou
        '
        Me.Txt_Mokuhyou.DecimalPlaces = 1
        Me.Txt_Mokuhyou.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_Mokuhyou.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Txt_Mokuhyou.Location = New System.Drawing.Point(124, 139)
        Me.Txt_Mokuhyou.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Txt_Mokuhyou.Name = "Txt_Mokuhyou"
        Me.Txt_Mokuhyou.Size = New System.Drawing.Size(89, 22)
        Me.Txt_Mokuhyou.TabIndex = 71
        Me.Txt_Mokuhyou.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(216, 139)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 19)
        Me.Label8.TabIndex = 72
        Me.Label8.Text = "kg"
        '
        'Txt_Stand
        '
        Me.Txt_Stand.DecimalPlaces = 1
        Me.Txt_Stand.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!)
        Me.Txt_Stand.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Txt_Stand.Location = New System.Drawing.Point(124, 34)
        Me.Txt_Stand.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Txt_Stand.Name = "Txt_Stand"
        Me.Txt_Stand.Size = New System.Drawing.Size(89, 22)
        Me.Txt_Stand.TabIndex = 75
        Me.Txt_Stand.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(216, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 19)
        Me.Label13.TabIndex = 74
        Me.Label13.Text = "cm"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.Location = New System.Drawing.Point(12, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 24)
        Me.Label7.TabIndex = 73
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(252, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(446, 19)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "（目指せダイエット！目標を設定して頑張ろう！）"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(252, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(237, 19)
        Me.Label10.TabIndex = 77
        Me.Label10.Text = "（何％を目指しますか？）"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(252, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(408, 19)
        Me.Label11.TabIndex = 78
        Me.Label11.Text = "（維持する体重の基準を設定してください。）"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(252, 170)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(351, 19)
        Me.Label12.TabIndex = 79
        Me.Label12.Text = "（維持体重の±％でがんばりますか？）"
        '
        'Cmb_StandardWeight
        '
        Me.Cmb_StandardWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_StandardWeight.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_StandardWeight.FormattingEnabled = True
        Me.Cmb_StandardWeight.Items.AddRange(New Object() {"BMI法", "ローレル指数", "日本式"})
        Me.Cmb_StandardWeight.Location = New System.Drawing.Point(371, 33)
        Me.Cmb_StandardWeight.Name = "Cmb_StandardWeight"
        Me.Cmb_StandardWeight.Size = New System.Drawing.Size(152, 21)
        Me.Cmb_StandardWeight.TabIndex = 82
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Image = CType(resources.GetObject("Label16.Image"), System.Drawing.Image)
        Me.Label16.Location = New System.Drawing.Point(273, 33)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(92, 24)
        Me.Label16.TabIndex = 83
        '
        'Lbl_StandardWeight
        '
        Me.Lbl_StandardWeight.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_StandardWeight.Location = New System.Drawing.Point(120, 69)
        Me.Lbl_StandardWeight.Name = "Lbl_StandardWeight"
        Me.Lbl_StandardWeight.Size = New System.Drawing.Size(93, 19)
        Me.Lbl_StandardWeight.TabIndex = 81
        Me.Lbl_StandardWeight.Text = "26"
        Me.Lbl_StandardWeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.Location = New System.Drawing.Point(16, 69)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 24)
        Me.Label17.TabIndex = 80
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(216, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 19)
        Me.Label18.TabIndex = 84
        Me.Label18.Text = "kg"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Image = CType(resources.GetObject("Label19.Image"), System.Drawing.Image)
        Me.Label19.Location = New System.Drawing.Point(16, 166)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 24)
        Me.Label19.TabIndex = 85
        '
        'But_Set
        '
        Me.But_Set.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_Set.Location = New System.Drawing.Point(268, 64)
        Me.But_Set.Name = "But_Set"
        Me.But_Set.Size = New System.Drawing.Size(255, 29)
        Me.But_Set.TabIndex = 86
        Me.But_Set.Text = "標準体重を目標体重と維持体重に設定"
        Me.But_Set.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.But_1Week)
        Me.GroupBox1.Controls.Add(Me.But_1Month)
        Me.GroupBox1.Controls.Add(Me.But_6Month)
        Me.GroupBox1.Controls.Add(Me.But_1Year)
        Me.GroupBox1.Controls.Add(Me.Lbl_Kikan)
        Me.GroupBox1.Controls.Add(Me.DtePic_Date)
        Me.GroupBox1.Controls.Add(Me.Cmb_Kikan)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Lbe_Hanni)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Txt_Weight)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Txt_BodyFatPer)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Txt_IjiHanni)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Txt_Mokuhyou)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 175)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(914, 235)
        Me.GroupBox1.TabIndex = 87
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "目標を決めよう！"
        '
        'But_1Year
        '
        Me.But_1Year.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_1Year.Location = New System.Drawing.Point(404, 30)
        Me.But_1Year.Name = "But_1Year"
        Me.But_1Year.Size = New System.Drawing.Size(69, 24)
        Me.But_1Year.TabIndex = 94
        Me.But_1Year.Text = "1年後"
        Me.But_1Year.UseVisualStyleBackColor = True
        '
        'Lbl_Kikan
        '
        Me.Lbl_Kikan.AutoSize = True
        Me.Lbl_Kikan.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Kikan.Location = New System.Drawing.Point(302, 33)
        Me.Lbl_Kikan.Name = "Lbl_Kikan"
        Me.Lbl_Kikan.Size = New System.Drawing.Size(47, 19)
        Me.Lbl_Kikan.TabIndex = 93
        Me.Lbl_Kikan.Text = "まで"
        '
        'DtePic_Date
        '
        Me.DtePic_Date.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DtePic_Date.Location = New System.Drawing.Point(123, 32)
        Me.DtePic_Date.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DtePic_Date.Name = "DtePic_Date"
        Me.DtePic_Date.Size = New System.Drawing.Size(172, 22)
        Me.DtePic_Date.TabIndex = 92
        Me.DtePic_Date.Value = New Date(2008, 3, 8, 0, 0, 0, 0)
        '
        'Cmb_Kikan
        '
        Me.Cmb_Kikan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Kikan.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_Kikan.FormattingEnabled = True
        Me.Cmb_Kikan.Items.AddRange(New Object() {"1年後", "半年後", "1か月後", "日付指定"})
        Me.Cmb_Kikan.Location = New System.Drawing.Point(680, 198)
        Me.Cmb_Kikan.Name = "Cmb_Kikan"
        Me.Cmb_Kikan.Size = New System.Drawing.Size(149, 24)
        Me.Cmb_Kikan.TabIndex = 88
        Me.Cmb_Kikan.Visible = False
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Image = CType(resources.GetObject("Label22.Image"), System.Drawing.Image)
        Me.Label22.Location = New System.Drawing.Point(16, 33)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(71, 24)
        Me.Label22.TabIndex = 87
        '
        'Lbe_Hanni
        '
        Me.Lbe_Hanni.AutoSize = True
        Me.Lbe_Hanni.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbe_Hanni.Location = New System.Drawing.Point(120, 198)
        Me.Lbe_Hanni.Name = "Lbe_Hanni"
        Me.Lbe_Hanni.Size = New System.Drawing.Size(304, 19)
        Me.Lbe_Hanni.TabIndex = 86
        Me.Lbe_Hanni.Text = "※　維持体重範囲 = 10kg～25kg"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Lbl_StandardWeightCalculation)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.But_Set)
        Me.GroupBox2.Controls.Add(Me.Txt_Stand)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Cmb_StandardWeight)
        Me.GroupBox2.Controls.Add(Me.Lbl_StandardWeight)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 48)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(914, 111)
        Me.GroupBox2.TabIndex = 88
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "基本設定（必ず設定してください）"
        '
        'Label21
        '
        Me.Label21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label21.Location = New System.Drawing.Point(529, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(132, 11)
        Me.Label21.TabIndex = 88
        Me.Label21.Text = "標準体重計算方法の説明："
        '
        'Lbl_StandardWeightCalculation
        '
        Me.Lbl_StandardWeightCalculation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbl_StandardWeightCalculation.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl_StandardWeightCalculation.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_StandardWeightCalculation.Location = New System.Drawing.Point(529, 35)
        Me.Lbl_StandardWeightCalculation.Name = "Lbl_StandardWeightCalculation"
        Me.Lbl_StandardWeightCalculation.Size = New System.Drawing.Size(379, 73)
        Me.Lbl_StandardWeightCalculation.TabIndex = 87
        Me.Lbl_StandardWeightCalculation.Text = "標準体重計算方法の説明文"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(131, 475)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(370, 19)
        Me.Label20.TabIndex = 89
        Me.Label20.Text = "（メイン画面のタイトルに表示されます）"
        '
        'Lbl_Item1
        '
        Me.Lbl_Item1.Image = CType(resources.GetObject("Lbl_Item1.Image"), System.Drawing.Image)
        Me.Lbl_Item1.Location = New System.Drawing.Point(406, 10)
        Me.Lbl_Item1.Name = "Lbl_Item1"
        Me.Lbl_Item1.Size = New System.Drawing.Size(71, 24)
        Me.Lbl_Item1.TabIndex = 90
        '
        'Lbl_Name
        '
        Me.Lbl_Name.AutoSize = True
        Me.Lbl_Name.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Name.Location = New System.Drawing.Point(483, 12)
        Me.Lbl_Name.Name = "Lbl_Name"
        Me.Lbl_Name.Size = New System.Drawing.Size(104, 19)
        Me.Lbl_Name.TabIndex = 91
        Me.Lbl_Name.Text = "健康　太郎"
        '
        'But_6Month
        '
        Me.But_6Month.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_6Month.Location = New System.Drawing.Point(496, 30)
        Me.But_6Month.Name = "But_6Month"
        Me.But_6Month.Size = New System.Drawing.Size(69, 24)
        Me.But_6Month.TabIndex = 95
        Me.But_6Month.Text = "半年後"
        Me.But_6Month.UseVisualStyleBackColor = True
        '
        'But_1Month
        '
        Me.But_1Month.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_1Month.Location = New System.Drawing.Point(588, 30)
        Me.But_1Month.Name = "But_1Month"
        Me.But_1Month.Size = New System.Drawing.Size(69, 24)
        Me.But_1Month.TabIndex = 96
        Me.But_1Month.Text = "1ヵ月後"
        Me.But_1Month.UseVisualStyleBackColor = True
        '
        'But_1Week
        '
        Me.But_1Week.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_1Week.Location = New System.Drawing.Point(680, 30)
        Me.But_1Week.Name = "But_1Week"
        Me.But_1Week.Size = New System.Drawing.Size(69, 24)
        Me.But_1Week.TabIndex = 97
        Me.But_1Week.Text = "1週間後"
        Me.But_1Week.UseVisualStyleBackColor = True
        '
        'Frm_MokuhyouSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(938, 542)
        Me.ControlBox = False
        Me.Controls.Add(Me.Lbl_Item1)
        Me.Controls.Add(Me.Lbl_Name)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.But_Cancel)
        Me.Controls.Add(Me.But_OK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Cmb_MokuhyouSet)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Txt_BasisMemo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_MokuhyouSetting"
        Me.Text = "目標設定"
        CType(Me.Txt_Weight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt_BodyFatPer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt_IjiHanni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt_Mokuhyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt_Stand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Txt_BasisMemo As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Weight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cmb_MokuhyouSet As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Txt_BodyFatPer As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Txt_IjiHanni As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents But_Cancel As System.Windows.Forms.Button
    Friend WithEvents But_OK As System.Windows.Forms.Button
    Friend WithEvents Txt_Mokuhyou As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Txt_Stand As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Cmb_StandardWeight As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Lbl_StandardWeight As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents But_Set As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Lbl_StandardWeightCalculation As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Name As System.Windows.Forms.Label
    Friend WithEvents Lbe_Hanni As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Cmb_Kikan As System.Windows.Forms.ComboBox
    Friend WithEvents DtePic_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Lbl_Kikan As System.Windows.Forms.Label
    Friend WithEvents But_1Year As System.Windows.Forms.Button
    Friend WithEvents But_1Week As System.Windows.Forms.Button
    Friend WithEvents But_1Month As System.Windows.Forms.Button
    Friend WithEvents But_6Month As System.Windows.Forms.Button
End Class
End Namespace
