Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_GraphSetting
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Rad_Graph1_P6 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph1_P5 = New System.Windows.Forms.RadioButton
        Me.Chk_Graph1 = New System.Windows.Forms.CheckBox
        Me.Pic_Graph1_Cr2 = New System.Windows.Forms.PictureBox
        Me.Pic_Graph1_Cr1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Rad_Graph1_P4 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph1_P3 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph1_P2 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph1_P1 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Rad_Graph2_P6 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph2_P5 = New System.Windows.Forms.RadioButton
        Me.Chk_Graph2 = New System.Windows.Forms.CheckBox
        Me.Pic_Graph2_Cr2 = New System.Windows.Forms.PictureBox
        Me.Pic_Graph2_Cr1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Rad_Graph2_P4 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph2_P3 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph2_P2 = New System.Windows.Forms.RadioButton
        Me.Rad_Graph2_P1 = New System.Windows.Forms.RadioButton
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Pic_Weight_MCr = New System.Windows.Forms.PictureBox
        Me.NUD_Weight_MW = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Rad_Weight_M7 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_M6 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_M5 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_M4 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_M3 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_M2 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_M1 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Pic_Weight_PCr = New System.Windows.Forms.PictureBox
        Me.NUD_Weight_PW = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Rad_Weight_P5 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_P4 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_P3 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_P2 = New System.Windows.Forms.RadioButton
        Me.Rad_Weight_P1 = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Rad_BodyFatPer_P5 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_P4 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_P3 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_P2 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_P1 = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Pic_BodyFatPer_MCr = New System.Windows.Forms.PictureBox
        Me.NUD_BodyFatPer_MW = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Rad_BodyFatPer_M7 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_M6 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_M5 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_M4 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_M3 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_M2 = New System.Windows.Forms.RadioButton
        Me.Rad_BodyFatPer_M1 = New System.Windows.Forms.RadioButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Pic_BodyFatPer_PCr = New System.Windows.Forms.PictureBox
        Me.NUD_BodyFatPer_PW = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Pic_Hantei_MCr = New System.Windows.Forms.PictureBox
        Me.NUD_Hantei_MW = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Rad_Hantei_M7 = New System.Windows.Forms.RadioButton
        Me.Rad_Hantei_M6 = New System.Windows.Forms.RadioButton
        Me.Rad_Hantei_M5 = New System.Windows.Forms.RadioButton
        Me.Rad_Hantei_M4 = New System.Windows.Forms.RadioButton
        Me.Rad_Hantei_M3 = New System.Windows.Forms.RadioButton
        Me.Rad_Hantei_M2 = New System.Windows.Forms.RadioButton
        Me.Rad_Hantei_M1 = New System.Windows.Forms.RadioButton
        Me.Pic_G2 = New System.Windows.Forms.PictureBox
        Me.Pic_G1 = New System.Windows.Forms.PictureBox
        Me.But_Default = New System.Windows.Forms.Button
        Me.But_Cancel = New System.Windows.Forms.Button
        Me.But_OK = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.Pic_Graph1_Cr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Graph1_Cr1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Pic_Graph2_Cr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Graph2_Cr1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.Pic_Weight_MCr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Weight_MW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Pic_Weight_PCr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Weight_PW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.Pic_BodyFatPer_MCr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_BodyFatPer_MW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.Pic_BodyFatPer_PCr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_BodyFatPer_PW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.Pic_Hantei_MCr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Hantei_MW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_G2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_G1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Rad_Graph1_P6)
        Me.GroupBox1.Controls.Add(Me.Rad_Graph1_P5)
        Me.GroupBox1.Controls.Add(Me.Chk_Graph1)
        Me.GroupBox1.Controls.Add(Me.Pic_Graph1_Cr2)
        Me.GroupBox1.Controls.Add(Me.Pic_Graph1_Cr1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Rad_Graph1_P4)
        Me.GroupBox1.Controls.Add(Me.Rad_Graph1_P3)
        Me.GroupBox1.Controls.Add(Me.Rad_Graph1_P2)
        Me.GroupBox1.Controls.Add(Me.Rad_Graph1_P1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 218)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "グラフ上段"
        '
        'Rad_Graph1_P6
        '
        Me.Rad_Graph1_P6.AutoSize = True
        Me.Rad_Graph1_P6.Location = New System.Drawing.Point(6, 129)
        Me.Rad_Graph1_P6.Name = "Rad_Graph1_P6"
        Me.Rad_Graph1_P6.Size = New System.Drawing.Size(131, 16)
        Me.Rad_Graph1_P6.TabIndex = 5
        Me.Rad_Graph1_P6.Text = "体脂肪量＆体脂肪率"
        Me.Rad_Graph1_P6.UseVisualStyleBackColor = True
        '
        'Rad_Graph1_P5
        '
        Me.Rad_Graph1_P5.AutoSize = True
        Me.Rad_Graph1_P5.Location = New System.Drawing.Point(6, 85)
        Me.Rad_Graph1_P5.Name = "Rad_Graph1_P5"
        Me.Rad_Graph1_P5.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Graph1_P5.TabIndex = 3
        Me.Rad_Graph1_P5.Text = "体脂肪量"
        Me.Rad_Graph1_P5.UseVisualStyleBackColor = True
        '
        'Chk_Graph1
        '
        Me.Chk_Graph1.AutoSize = True
        Me.Chk_Graph1.Location = New System.Drawing.Point(6, 19)
        Me.Chk_Graph1.Name = "Chk_Graph1"
        Me.Chk_Graph1.Size = New System.Drawing.Size(163, 16)
        Me.Chk_Graph1.TabIndex = 0
        Me.Chk_Graph1.Text = "体重に体脂肪量を追加する"
        Me.Chk_Graph1.UseVisualStyleBackColor = True
        '
        'Pic_Graph1_Cr2
        '
        Me.Pic_Graph1_Cr2.BackColor = System.Drawing.Color.SandyBrown
        Me.Pic_Graph1_Cr2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Graph1_Cr2.Location = New System.Drawing.Point(65, 196)
        Me.Pic_Graph1_Cr2.Name = "Pic_Graph1_Cr2"
        Me.Pic_Graph1_Cr2.Size = New System.Drawing.Size(39, 19)
        Me.Pic_Graph1_Cr2.TabIndex = 7
        Me.Pic_Graph1_Cr2.TabStop = False
        '
        'Pic_Graph1_Cr1
        '
        Me.Pic_Graph1_Cr1.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.Pic_Graph1_Cr1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Graph1_Cr1.Location = New System.Drawing.Point(65, 172)
        Me.Pic_Graph1_Cr1.Name = "Pic_Graph1_Cr1"
        Me.Pic_Graph1_Cr1.Size = New System.Drawing.Size(39, 19)
        Me.Pic_Graph1_Cr1.TabIndex = 6
        Me.Pic_Graph1_Cr1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 199)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "背景色 2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 175)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "背景色 1"
        '
        'Rad_Graph1_P4
        '
        Me.Rad_Graph1_P4.AutoSize = True
        Me.Rad_Graph1_P4.Location = New System.Drawing.Point(6, 151)
        Me.Rad_Graph1_P4.Name = "Rad_Graph1_P4"
        Me.Rad_Graph1_P4.Size = New System.Drawing.Size(47, 16)
        Me.Rad_Graph1_P4.TabIndex = 6
        Me.Rad_Graph1_P4.Text = "判定"
        Me.Rad_Graph1_P4.UseVisualStyleBackColor = True
        '
        'Rad_Graph1_P3
        '
        Me.Rad_Graph1_P3.AutoSize = True
        Me.Rad_Graph1_P3.Checked = True
        Me.Rad_Graph1_P3.Location = New System.Drawing.Point(6, 106)
        Me.Rad_Graph1_P3.Name = "Rad_Graph1_P3"
        Me.Rad_Graph1_P3.Size = New System.Drawing.Size(107, 16)
        Me.Rad_Graph1_P3.TabIndex = 4
        Me.Rad_Graph1_P3.TabStop = True
        Me.Rad_Graph1_P3.Text = "体重＆体脂肪率"
        Me.Rad_Graph1_P3.UseVisualStyleBackColor = True
        '
        'Rad_Graph1_P2
        '
        Me.Rad_Graph1_P2.AutoSize = True
        Me.Rad_Graph1_P2.Location = New System.Drawing.Point(6, 62)
        Me.Rad_Graph1_P2.Name = "Rad_Graph1_P2"
        Me.Rad_Graph1_P2.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Graph1_P2.TabIndex = 2
        Me.Rad_Graph1_P2.Text = "体脂肪率"
        Me.Rad_Graph1_P2.UseVisualStyleBackColor = True
        '
        'Rad_Graph1_P1
        '
        Me.Rad_Graph1_P1.AutoSize = True
        Me.Rad_Graph1_P1.Location = New System.Drawing.Point(6, 40)
        Me.Rad_Graph1_P1.Name = "Rad_Graph1_P1"
        Me.Rad_Graph1_P1.Size = New System.Drawing.Size(47, 16)
        Me.Rad_Graph1_P1.TabIndex = 1
        Me.Rad_Graph1_P1.Text = "体重"
        Me.Rad_Graph1_P1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Rad_Graph2_P6)
        Me.GroupBox2.Controls.Add(Me.Rad_Graph2_P5)
        Me.GroupBox2.Controls.Add(Me.Chk_Graph2)
        Me.GroupBox2.Controls.Add(Me.Pic_Graph2_Cr2)
        Me.GroupBox2.Controls.Add(Me.Pic_Graph2_Cr1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Rad_Graph2_P4)
        Me.GroupBox2.Controls.Add(Me.Rad_Graph2_P3)
        Me.GroupBox2.Controls.Add(Me.Rad_Graph2_P2)
        Me.GroupBox2.Controls.Add(Me.Rad_Graph2_P1)
        Me.GroupBox2.Location = New System.Drawing.Point(198, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(180, 218)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "グラフ下段"
        '
        'Rad_Graph2_P6
        '
        Me.Rad_Graph2_P6.AutoSize = True
        Me.Rad_Graph2_P6.Location = New System.Drawing.Point(6, 129)
        Me.Rad_Graph2_P6.Name = "Rad_Graph2_P6"
        Me.Rad_Graph2_P6.Size = New System.Drawing.Size(131, 16)
        Me.Rad_Graph2_P6.TabIndex = 5
        Me.Rad_Graph2_P6.Text = "体脂肪量＆体脂肪率"
        Me.Rad_Graph2_P6.UseVisualStyleBackColor = True
        '
        'Rad_Graph2_P5
        '
        Me.Rad_Graph2_P5.AutoSize = True
        Me.Rad_Graph2_P5.Location = New System.Drawing.Point(6, 85)
        Me.Rad_Graph2_P5.Name = "Rad_Graph2_P5"
        Me.Rad_Graph2_P5.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Graph2_P5.TabIndex = 3
        Me.Rad_Graph2_P5.Text = "体脂肪量"
        Me.Rad_Graph2_P5.UseVisualStyleBackColor = True
        '
        'Chk_Graph2
        '
        Me.Chk_Graph2.AutoSize = True
        Me.Chk_Graph2.Location = New System.Drawing.Point(6, 19)
        Me.Chk_Graph2.Name = "Chk_Graph2"
        Me.Chk_Graph2.Size = New System.Drawing.Size(163, 16)
        Me.Chk_Graph2.TabIndex = 0
        Me.Chk_Graph2.Text = "体重に体脂肪量を追加する"
        Me.Chk_Graph2.UseVisualStyleBackColor = True
        '
        'Pic_Graph2_Cr2
        '
        Me.Pic_Graph2_Cr2.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Pic_Graph2_Cr2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Graph2_Cr2.Location = New System.Drawing.Point(65, 196)
        Me.Pic_Graph2_Cr2.Name = "Pic_Graph2_Cr2"
        Me.Pic_Graph2_Cr2.Size = New System.Drawing.Size(39, 19)
        Me.Pic_Graph2_Cr2.TabIndex = 11
        Me.Pic_Graph2_Cr2.TabStop = False
        '
        'Pic_Graph2_Cr1
        '
        Me.Pic_Graph2_Cr1.BackColor = System.Drawing.Color.White
        Me.Pic_Graph2_Cr1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Graph2_Cr1.Location = New System.Drawing.Point(65, 172)
        Me.Pic_Graph2_Cr1.Name = "Pic_Graph2_Cr1"
        Me.Pic_Graph2_Cr1.Size = New System.Drawing.Size(39, 19)
        Me.Pic_Graph2_Cr1.TabIndex = 10
        Me.Pic_Graph2_Cr1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "背景色 2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "背景色 1"
        '
        'Rad_Graph2_P4
        '
        Me.Rad_Graph2_P4.AutoSize = True
        Me.Rad_Graph2_P4.Checked = True
        Me.Rad_Graph2_P4.Location = New System.Drawing.Point(6, 151)
        Me.Rad_Graph2_P4.Name = "Rad_Graph2_P4"
        Me.Rad_Graph2_P4.Size = New System.Drawing.Size(47, 16)
        Me.Rad_Graph2_P4.TabIndex = 6
        Me.Rad_Graph2_P4.TabStop = True
        Me.Rad_Graph2_P4.Text = "判定"
        Me.Rad_Graph2_P4.UseVisualStyleBackColor = True
        '
        'Rad_Graph2_P3
        '
        Me.Rad_Graph2_P3.AutoSize = True
        Me.Rad_Graph2_P3.Location = New System.Drawing.Point(6, 106)
        Me.Rad_Graph2_P3.Name = "Rad_Graph2_P3"
        Me.Rad_Graph2_P3.Size = New System.Drawing.Size(107, 16)
        Me.Rad_Graph2_P3.TabIndex = 4
        Me.Rad_Graph2_P3.Text = "体重＆体脂肪率"
        Me.Rad_Graph2_P3.UseVisualStyleBackColor = True
        '
        'Rad_Graph2_P2
        '
        Me.Rad_Graph2_P2.AutoSize = True
        Me.Rad_Graph2_P2.Location = New System.Drawing.Point(6, 62)
        Me.Rad_Graph2_P2.Name = "Rad_Graph2_P2"
        Me.Rad_Graph2_P2.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Graph2_P2.TabIndex = 2
        Me.Rad_Graph2_P2.Text = "体脂肪率"
        Me.Rad_Graph2_P2.UseVisualStyleBackColor = True
        '
        'Rad_Graph2_P1
        '
        Me.Rad_Graph2_P1.AutoSize = True
        Me.Rad_Graph2_P1.Location = New System.Drawing.Point(6, 40)
        Me.Rad_Graph2_P1.Name = "Rad_Graph2_P1"
        Me.Rad_Graph2_P1.Size = New System.Drawing.Size(47, 16)
        Me.Rad_Graph2_P1.TabIndex = 1
        Me.Rad_Graph2_P1.Text = "体重"
        Me.Rad_Graph2_P1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(384, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(217, 218)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "体重と体脂肪量設定"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Pic_Weight_MCr)
        Me.GroupBox5.Controls.Add(Me.NUD_Weight_MW)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.Rad_Weight_M7)
        Me.GroupBox5.Controls.Add(Me.Rad_Weight_M6)
        Me.GroupBox5.Controls.Add(Me.Rad_Weight_M5)
        Me.GroupBox5.Controls.Add(Me.Rad_Weight_M4)
        Me.GroupBox5.Controls.Add(Me.Rad_Weight_M3)
        Me.GroupBox5.Controls.Add(Me.Rad_Weight_M2)
        Me.GroupBox5.Controls.Add(Me.Rad_Weight_M1)
        Me.GroupBox5.Location = New System.Drawing.Point(112, 23)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(99, 181)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "マーカー"
        '
        'Pic_Weight_MCr
        '
        Me.Pic_Weight_MCr.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.Pic_Weight_MCr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Weight_MCr.Location = New System.Drawing.Point(36, 154)
        Me.Pic_Weight_MCr.Name = "Pic_Weight_MCr"
        Me.Pic_Weight_MCr.Size = New System.Drawing.Size(39, 19)
        Me.Pic_Weight_MCr.TabIndex = 16
        Me.Pic_Weight_MCr.TabStop = False
        '
        'NUD_Weight_MW
        '
        Me.NUD_Weight_MW.Location = New System.Drawing.Point(36, 128)
        Me.NUD_Weight_MW.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUD_Weight_MW.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Weight_MW.Name = "NUD_Weight_MW"
        Me.NUD_Weight_MW.Size = New System.Drawing.Size(39, 19)
        Me.NUD_Weight_MW.TabIndex = 8
        Me.NUD_Weight_MW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Weight_MW.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 12)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "太さ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 157)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 12)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "色"
        '
        'Rad_Weight_M7
        '
        Me.Rad_Weight_M7.AutoSize = True
        Me.Rad_Weight_M7.Location = New System.Drawing.Point(6, 84)
        Me.Rad_Weight_M7.Name = "Rad_Weight_M7"
        Me.Rad_Weight_M7.Size = New System.Drawing.Size(43, 16)
        Me.Rad_Weight_M7.TabIndex = 6
        Me.Rad_Weight_M7.Text = "なし"
        Me.Rad_Weight_M7.UseVisualStyleBackColor = True
        '
        'Rad_Weight_M6
        '
        Me.Rad_Weight_M6.AutoSize = True
        Me.Rad_Weight_M6.Location = New System.Drawing.Point(57, 62)
        Me.Rad_Weight_M6.Name = "Rad_Weight_M6"
        Me.Rad_Weight_M6.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Weight_M6.TabIndex = 5
        Me.Rad_Weight_M6.Text = "●"
        Me.Rad_Weight_M6.UseVisualStyleBackColor = True
        '
        'Rad_Weight_M5
        '
        Me.Rad_Weight_M5.AutoSize = True
        Me.Rad_Weight_M5.Location = New System.Drawing.Point(6, 62)
        Me.Rad_Weight_M5.Name = "Rad_Weight_M5"
        Me.Rad_Weight_M5.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Weight_M5.TabIndex = 4
        Me.Rad_Weight_M5.Text = "○"
        Me.Rad_Weight_M5.UseVisualStyleBackColor = True
        '
        'Rad_Weight_M4
        '
        Me.Rad_Weight_M4.AutoSize = True
        Me.Rad_Weight_M4.Location = New System.Drawing.Point(57, 40)
        Me.Rad_Weight_M4.Name = "Rad_Weight_M4"
        Me.Rad_Weight_M4.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Weight_M4.TabIndex = 3
        Me.Rad_Weight_M4.Text = "■"
        Me.Rad_Weight_M4.UseVisualStyleBackColor = True
        '
        'Rad_Weight_M3
        '
        Me.Rad_Weight_M3.AutoSize = True
        Me.Rad_Weight_M3.Location = New System.Drawing.Point(6, 40)
        Me.Rad_Weight_M3.Name = "Rad_Weight_M3"
        Me.Rad_Weight_M3.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Weight_M3.TabIndex = 2
        Me.Rad_Weight_M3.Text = "□"
        Me.Rad_Weight_M3.UseVisualStyleBackColor = True
        '
        'Rad_Weight_M2
        '
        Me.Rad_Weight_M2.AutoSize = True
        Me.Rad_Weight_M2.Location = New System.Drawing.Point(57, 18)
        Me.Rad_Weight_M2.Name = "Rad_Weight_M2"
        Me.Rad_Weight_M2.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Weight_M2.TabIndex = 1
        Me.Rad_Weight_M2.Text = "×"
        Me.Rad_Weight_M2.UseVisualStyleBackColor = True
        '
        'Rad_Weight_M1
        '
        Me.Rad_Weight_M1.AutoSize = True
        Me.Rad_Weight_M1.Location = New System.Drawing.Point(6, 18)
        Me.Rad_Weight_M1.Name = "Rad_Weight_M1"
        Me.Rad_Weight_M1.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Weight_M1.TabIndex = 0
        Me.Rad_Weight_M1.Text = "＋"
        Me.Rad_Weight_M1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Pic_Weight_PCr)
        Me.GroupBox4.Controls.Add(Me.NUD_Weight_PW)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Rad_Weight_P5)
        Me.GroupBox4.Controls.Add(Me.Rad_Weight_P4)
        Me.GroupBox4.Controls.Add(Me.Rad_Weight_P3)
        Me.GroupBox4.Controls.Add(Me.Rad_Weight_P2)
        Me.GroupBox4.Controls.Add(Me.Rad_Weight_P1)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 23)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(100, 181)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "実線・点線"
        '
        'Pic_Weight_PCr
        '
        Me.Pic_Weight_PCr.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.Pic_Weight_PCr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Weight_PCr.Location = New System.Drawing.Point(38, 154)
        Me.Pic_Weight_PCr.Name = "Pic_Weight_PCr"
        Me.Pic_Weight_PCr.Size = New System.Drawing.Size(39, 19)
        Me.Pic_Weight_PCr.TabIndex = 10
        Me.Pic_Weight_PCr.TabStop = False
        '
        'NUD_Weight_PW
        '
        Me.NUD_Weight_PW.Location = New System.Drawing.Point(38, 128)
        Me.NUD_Weight_PW.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUD_Weight_PW.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Weight_PW.Name = "NUD_Weight_PW"
        Me.NUD_Weight_PW.Size = New System.Drawing.Size(39, 19)
        Me.NUD_Weight_PW.TabIndex = 6
        Me.NUD_Weight_PW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Weight_PW.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "太さ"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 157)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "色"
        '
        'Rad_Weight_P5
        '
        Me.Rad_Weight_P5.AutoSize = True
        Me.Rad_Weight_P5.Location = New System.Drawing.Point(6, 106)
        Me.Rad_Weight_P5.Name = "Rad_Weight_P5"
        Me.Rad_Weight_P5.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Weight_P5.TabIndex = 4
        Me.Rad_Weight_P5.Text = "・・・・・・・・"
        Me.ToolTip1.SetToolTip(Me.Rad_Weight_P5, "点線")
        Me.Rad_Weight_P5.UseVisualStyleBackColor = True
        '
        'Rad_Weight_P4
        '
        Me.Rad_Weight_P4.AutoSize = True
        Me.Rad_Weight_P4.Location = New System.Drawing.Point(6, 84)
        Me.Rad_Weight_P4.Name = "Rad_Weight_P4"
        Me.Rad_Weight_P4.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Weight_P4.TabIndex = 3
        Me.Rad_Weight_P4.Text = "―・・―・・"
        Me.ToolTip1.SetToolTip(Me.Rad_Weight_P4, "長二点鎖線")
        Me.Rad_Weight_P4.UseVisualStyleBackColor = True
        '
        'Rad_Weight_P3
        '
        Me.Rad_Weight_P3.AutoSize = True
        Me.Rad_Weight_P3.Location = New System.Drawing.Point(6, 62)
        Me.Rad_Weight_P3.Name = "Rad_Weight_P3"
        Me.Rad_Weight_P3.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Weight_P3.TabIndex = 2
        Me.Rad_Weight_P3.Text = "―・―・―"
        Me.ToolTip1.SetToolTip(Me.Rad_Weight_P3, "長鎖線")
        Me.Rad_Weight_P3.UseVisualStyleBackColor = True
        '
        'Rad_Weight_P2
        '
        Me.Rad_Weight_P2.AutoSize = True
        Me.Rad_Weight_P2.Location = New System.Drawing.Point(6, 40)
        Me.Rad_Weight_P2.Name = "Rad_Weight_P2"
        Me.Rad_Weight_P2.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Weight_P2.TabIndex = 1
        Me.Rad_Weight_P2.Text = "－－－－"
        Me.ToolTip1.SetToolTip(Me.Rad_Weight_P2, "破線")
        Me.Rad_Weight_P2.UseVisualStyleBackColor = True
        '
        'Rad_Weight_P1
        '
        Me.Rad_Weight_P1.AutoSize = True
        Me.Rad_Weight_P1.Location = New System.Drawing.Point(6, 18)
        Me.Rad_Weight_P1.Name = "Rad_Weight_P1"
        Me.Rad_Weight_P1.Size = New System.Drawing.Size(71, 16)
        Me.Rad_Weight_P1.TabIndex = 0
        Me.Rad_Weight_P1.Text = "――――"
        Me.ToolTip1.SetToolTip(Me.Rad_Weight_P1, "実践")
        Me.Rad_Weight_P1.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_P5
        '
        Me.Rad_BodyFatPer_P5.AutoSize = True
        Me.Rad_BodyFatPer_P5.Location = New System.Drawing.Point(6, 106)
        Me.Rad_BodyFatPer_P5.Name = "Rad_BodyFatPer_P5"
        Me.Rad_BodyFatPer_P5.Size = New System.Drawing.Size(71, 16)
        Me.Rad_BodyFatPer_P5.TabIndex = 4
        Me.Rad_BodyFatPer_P5.Text = "・・・・・・・・"
        Me.ToolTip1.SetToolTip(Me.Rad_BodyFatPer_P5, "点線")
        Me.Rad_BodyFatPer_P5.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_P4
        '
        Me.Rad_BodyFatPer_P4.AutoSize = True
        Me.Rad_BodyFatPer_P4.Location = New System.Drawing.Point(6, 84)
        Me.Rad_BodyFatPer_P4.Name = "Rad_BodyFatPer_P4"
        Me.Rad_BodyFatPer_P4.Size = New System.Drawing.Size(71, 16)
        Me.Rad_BodyFatPer_P4.TabIndex = 3
        Me.Rad_BodyFatPer_P4.Text = "―・・―・・"
        Me.ToolTip1.SetToolTip(Me.Rad_BodyFatPer_P4, "長二点鎖線")
        Me.Rad_BodyFatPer_P4.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_P3
        '
        Me.Rad_BodyFatPer_P3.AutoSize = True
        Me.Rad_BodyFatPer_P3.Location = New System.Drawing.Point(6, 62)
        Me.Rad_BodyFatPer_P3.Name = "Rad_BodyFatPer_P3"
        Me.Rad_BodyFatPer_P3.Size = New System.Drawing.Size(71, 16)
        Me.Rad_BodyFatPer_P3.TabIndex = 2
        Me.Rad_BodyFatPer_P3.Text = "―・―・―"
        Me.ToolTip1.SetToolTip(Me.Rad_BodyFatPer_P3, "長鎖線")
        Me.Rad_BodyFatPer_P3.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_P2
        '
        Me.Rad_BodyFatPer_P2.AutoSize = True
        Me.Rad_BodyFatPer_P2.Location = New System.Drawing.Point(6, 40)
        Me.Rad_BodyFatPer_P2.Name = "Rad_BodyFatPer_P2"
        Me.Rad_BodyFatPer_P2.Size = New System.Drawing.Size(71, 16)
        Me.Rad_BodyFatPer_P2.TabIndex = 1
        Me.Rad_BodyFatPer_P2.Text = "－－－－"
        Me.ToolTip1.SetToolTip(Me.Rad_BodyFatPer_P2, "破線")
        Me.Rad_BodyFatPer_P2.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_P1
        '
        Me.Rad_BodyFatPer_P1.AutoSize = True
        Me.Rad_BodyFatPer_P1.Location = New System.Drawing.Point(6, 18)
        Me.Rad_BodyFatPer_P1.Name = "Rad_BodyFatPer_P1"
        Me.Rad_BodyFatPer_P1.Size = New System.Drawing.Size(71, 16)
        Me.Rad_BodyFatPer_P1.TabIndex = 0
        Me.Rad_BodyFatPer_P1.Text = "――――"
        Me.ToolTip1.SetToolTip(Me.Rad_BodyFatPer_P1, "実践")
        Me.Rad_BodyFatPer_P1.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.GroupBox8)
        Me.GroupBox6.Location = New System.Drawing.Point(607, 12)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(217, 218)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "体脂肪設定"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Pic_BodyFatPer_MCr)
        Me.GroupBox7.Controls.Add(Me.NUD_BodyFatPer_MW)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.Rad_BodyFatPer_M7)
        Me.GroupBox7.Controls.Add(Me.Rad_BodyFatPer_M6)
        Me.GroupBox7.Controls.Add(Me.Rad_BodyFatPer_M5)
        Me.GroupBox7.Controls.Add(Me.Rad_BodyFatPer_M4)
        Me.GroupBox7.Controls.Add(Me.Rad_BodyFatPer_M3)
        Me.GroupBox7.Controls.Add(Me.Rad_BodyFatPer_M2)
        Me.GroupBox7.Controls.Add(Me.Rad_BodyFatPer_M1)
        Me.GroupBox7.Location = New System.Drawing.Point(112, 23)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(99, 181)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "マーカー"
        '
        'Pic_BodyFatPer_MCr
        '
        Me.Pic_BodyFatPer_MCr.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.Pic_BodyFatPer_MCr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_BodyFatPer_MCr.Location = New System.Drawing.Point(36, 154)
        Me.Pic_BodyFatPer_MCr.Name = "Pic_BodyFatPer_MCr"
        Me.Pic_BodyFatPer_MCr.Size = New System.Drawing.Size(39, 19)
        Me.Pic_BodyFatPer_MCr.TabIndex = 16
        Me.Pic_BodyFatPer_MCr.TabStop = False
        '
        'NUD_BodyFatPer_MW
        '
        Me.NUD_BodyFatPer_MW.Location = New System.Drawing.Point(36, 128)
        Me.NUD_BodyFatPer_MW.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUD_BodyFatPer_MW.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_BodyFatPer_MW.Name = "NUD_BodyFatPer_MW"
        Me.NUD_BodyFatPer_MW.Size = New System.Drawing.Size(39, 19)
        Me.NUD_BodyFatPer_MW.TabIndex = 8
        Me.NUD_BodyFatPer_MW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_BodyFatPer_MW.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 132)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 12)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "太さ"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(4, 157)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 12)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "色"
        '
        'Rad_BodyFatPer_M7
        '
        Me.Rad_BodyFatPer_M7.AutoSize = True
        Me.Rad_BodyFatPer_M7.Location = New System.Drawing.Point(6, 84)
        Me.Rad_BodyFatPer_M7.Name = "Rad_BodyFatPer_M7"
        Me.Rad_BodyFatPer_M7.Size = New System.Drawing.Size(43, 16)
        Me.Rad_BodyFatPer_M7.TabIndex = 6
        Me.Rad_BodyFatPer_M7.Text = "なし"
        Me.Rad_BodyFatPer_M7.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_M6
        '
        Me.Rad_BodyFatPer_M6.AutoSize = True
        Me.Rad_BodyFatPer_M6.Location = New System.Drawing.Point(57, 62)
        Me.Rad_BodyFatPer_M6.Name = "Rad_BodyFatPer_M6"
        Me.Rad_BodyFatPer_M6.Size = New System.Drawing.Size(35, 16)
        Me.Rad_BodyFatPer_M6.TabIndex = 5
        Me.Rad_BodyFatPer_M6.Text = "●"
        Me.Rad_BodyFatPer_M6.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_M5
        '
        Me.Rad_BodyFatPer_M5.AutoSize = True
        Me.Rad_BodyFatPer_M5.Location = New System.Drawing.Point(6, 62)
        Me.Rad_BodyFatPer_M5.Name = "Rad_BodyFatPer_M5"
        Me.Rad_BodyFatPer_M5.Size = New System.Drawing.Size(35, 16)
        Me.Rad_BodyFatPer_M5.TabIndex = 4
        Me.Rad_BodyFatPer_M5.Text = "○"
        Me.Rad_BodyFatPer_M5.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_M4
        '
        Me.Rad_BodyFatPer_M4.AutoSize = True
        Me.Rad_BodyFatPer_M4.Location = New System.Drawing.Point(57, 40)
        Me.Rad_BodyFatPer_M4.Name = "Rad_BodyFatPer_M4"
        Me.Rad_BodyFatPer_M4.Size = New System.Drawing.Size(35, 16)
        Me.Rad_BodyFatPer_M4.TabIndex = 3
        Me.Rad_BodyFatPer_M4.Text = "■"
        Me.Rad_BodyFatPer_M4.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_M3
        '
        Me.Rad_BodyFatPer_M3.AutoSize = True
        Me.Rad_BodyFatPer_M3.Location = New System.Drawing.Point(6, 40)
        Me.Rad_BodyFatPer_M3.Name = "Rad_BodyFatPer_M3"
        Me.Rad_BodyFatPer_M3.Size = New System.Drawing.Size(35, 16)
        Me.Rad_BodyFatPer_M3.TabIndex = 2
        Me.Rad_BodyFatPer_M3.Text = "□"
        Me.Rad_BodyFatPer_M3.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_M2
        '
        Me.Rad_BodyFatPer_M2.AutoSize = True
        Me.Rad_BodyFatPer_M2.Location = New System.Drawing.Point(57, 18)
        Me.Rad_BodyFatPer_M2.Name = "Rad_BodyFatPer_M2"
        Me.Rad_BodyFatPer_M2.Size = New System.Drawing.Size(35, 16)
        Me.Rad_BodyFatPer_M2.TabIndex = 1
        Me.Rad_BodyFatPer_M2.Text = "×"
        Me.Rad_BodyFatPer_M2.UseVisualStyleBackColor = True
        '
        'Rad_BodyFatPer_M1
        '
        Me.Rad_BodyFatPer_M1.AutoSize = True
        Me.Rad_BodyFatPer_M1.Location = New System.Drawing.Point(6, 18)
        Me.Rad_BodyFatPer_M1.Name = "Rad_BodyFatPer_M1"
        Me.Rad_BodyFatPer_M1.Size = New System.Drawing.Size(35, 16)
        Me.Rad_BodyFatPer_M1.TabIndex = 0
        Me.Rad_BodyFatPer_M1.Text = "＋"
        Me.Rad_BodyFatPer_M1.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Pic_BodyFatPer_PCr)
        Me.GroupBox8.Controls.Add(Me.NUD_BodyFatPer_PW)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.Rad_BodyFatPer_P5)
        Me.GroupBox8.Controls.Add(Me.Rad_BodyFatPer_P4)
        Me.GroupBox8.Controls.Add(Me.Rad_BodyFatPer_P3)
        Me.GroupBox8.Controls.Add(Me.Rad_BodyFatPer_P2)
        Me.GroupBox8.Controls.Add(Me.Rad_BodyFatPer_P1)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 23)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(100, 181)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "実線・点線"
        '
        'Pic_BodyFatPer_PCr
        '
        Me.Pic_BodyFatPer_PCr.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.Pic_BodyFatPer_PCr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_BodyFatPer_PCr.Location = New System.Drawing.Point(38, 154)
        Me.Pic_BodyFatPer_PCr.Name = "Pic_BodyFatPer_PCr"
        Me.Pic_BodyFatPer_PCr.Size = New System.Drawing.Size(39, 19)
        Me.Pic_BodyFatPer_PCr.TabIndex = 10
        Me.Pic_BodyFatPer_PCr.TabStop = False
        '
        'NUD_BodyFatPer_PW
        '
        Me.NUD_BodyFatPer_PW.Location = New System.Drawing.Point(38, 128)
        Me.NUD_BodyFatPer_PW.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUD_BodyFatPer_PW.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_BodyFatPer_PW.Name = "NUD_BodyFatPer_PW"
        Me.NUD_BodyFatPer_PW.Size = New System.Drawing.Size(39, 19)
        Me.NUD_BodyFatPer_PW.TabIndex = 6
        Me.NUD_BodyFatPer_PW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_BodyFatPer_PW.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 12)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "太さ"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 157)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 12)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "色"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Location = New System.Drawing.Point(831, 12)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(111, 218)
        Me.GroupBox9.TabIndex = 9
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "判定設定"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Pic_Hantei_MCr)
        Me.GroupBox10.Controls.Add(Me.NUD_Hantei_MW)
        Me.GroupBox10.Controls.Add(Me.Label13)
        Me.GroupBox10.Controls.Add(Me.Label14)
        Me.GroupBox10.Controls.Add(Me.Rad_Hantei_M7)
        Me.GroupBox10.Controls.Add(Me.Rad_Hantei_M6)
        Me.GroupBox10.Controls.Add(Me.Rad_Hantei_M5)
        Me.GroupBox10.Controls.Add(Me.Rad_Hantei_M4)
        Me.GroupBox10.Controls.Add(Me.Rad_Hantei_M3)
        Me.GroupBox10.Controls.Add(Me.Rad_Hantei_M2)
        Me.GroupBox10.Controls.Add(Me.Rad_Hantei_M1)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 23)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(99, 181)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "マーカー"
        '
        'Pic_Hantei_MCr
        '
        Me.Pic_Hantei_MCr.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.Pic_Hantei_MCr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Hantei_MCr.Location = New System.Drawing.Point(36, 154)
        Me.Pic_Hantei_MCr.Name = "Pic_Hantei_MCr"
        Me.Pic_Hantei_MCr.Size = New System.Drawing.Size(39, 19)
        Me.Pic_Hantei_MCr.TabIndex = 16
        Me.Pic_Hantei_MCr.TabStop = False
        '
        'NUD_Hantei_MW
        '
        Me.NUD_Hantei_MW.Location = New System.Drawing.Point(36, 128)
        Me.NUD_Hantei_MW.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUD_Hantei_MW.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Hantei_MW.Name = "NUD_Hantei_MW"
        Me.NUD_Hantei_MW.Size = New System.Drawing.Size(39, 19)
        Me.NUD_Hantei_MW.TabIndex = 8
        Me.NUD_Hantei_MW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Hantei_MW.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(4, 132)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 12)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "太さ"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(4, 157)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 12)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "色"
        '
        'Rad_Hantei_M7
        '
        Me.Rad_Hantei_M7.AutoSize = True
        Me.Rad_Hantei_M7.Location = New System.Drawing.Point(6, 84)
        Me.Rad_Hantei_M7.Name = "Rad_Hantei_M7"
        Me.Rad_Hantei_M7.Size = New System.Drawing.Size(43, 16)
        Me.Rad_Hantei_M7.TabIndex = 6
        Me.Rad_Hantei_M7.Text = "なし"
        Me.Rad_Hantei_M7.UseVisualStyleBackColor = True
        '
        'Rad_Hantei_M6
        '
        Me.Rad_Hantei_M6.AutoSize = True
        Me.Rad_Hantei_M6.Location = New System.Drawing.Point(57, 62)
        Me.Rad_Hantei_M6.Name = "Rad_Hantei_M6"
        Me.Rad_Hantei_M6.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Hantei_M6.TabIndex = 5
        Me.Rad_Hantei_M6.Text = "●"
        Me.Rad_Hantei_M6.UseVisualStyleBackColor = True
        '
        'Rad_Hantei_M5
        '
        Me.Rad_Hantei_M5.AutoSize = True
        Me.Rad_Hantei_M5.Location = New System.Drawing.Point(6, 62)
        Me.Rad_Hantei_M5.Name = "Rad_Hantei_M5"
        Me.Rad_Hantei_M5.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Hantei_M5.TabIndex = 4
        Me.Rad_Hantei_M5.Text = "○"
        Me.Rad_Hantei_M5.UseVisualStyleBackColor = True
        '
        'Rad_Hantei_M4
        '
        Me.Rad_Hantei_M4.AutoSize = True
        Me.Rad_Hantei_M4.Location = New System.Drawing.Point(57, 40)
        Me.Rad_Hantei_M4.Name = "Rad_Hantei_M4"
        Me.Rad_Hantei_M4.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Hantei_M4.TabIndex = 3
        Me.Rad_Hantei_M4.Text = "■"
        Me.Rad_Hantei_M4.UseVisualStyleBackColor = True
        '
        'Rad_Hantei_M3
        '
        Me.Rad_Hantei_M3.AutoSize = True
        Me.Rad_Hantei_M3.Location = New System.Drawing.Point(6, 40)
        Me.Rad_Hantei_M3.Name = "Rad_Hantei_M3"
        Me.Rad_Hantei_M3.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Hantei_M3.TabIndex = 2
        Me.Rad_Hantei_M3.Text = "□"
        Me.Rad_Hantei_M3.UseVisualStyleBackColor = True
        '
        'Rad_Hantei_M2
        '
        Me.Rad_Hantei_M2.AutoSize = True
        Me.Rad_Hantei_M2.Location = New System.Drawing.Point(57, 18)
        Me.Rad_Hantei_M2.Name = "Rad_Hantei_M2"
        Me.Rad_Hantei_M2.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Hantei_M2.TabIndex = 1
        Me.Rad_Hantei_M2.Text = "×"
        Me.Rad_Hantei_M2.UseVisualStyleBackColor = True
        '
        'Rad_Hantei_M1
        '
        Me.Rad_Hantei_M1.AutoSize = True
        Me.Rad_Hantei_M1.Location = New System.Drawing.Point(6, 18)
        Me.Rad_Hantei_M1.Name = "Rad_Hantei_M1"
        Me.Rad_Hantei_M1.Size = New System.Drawing.Size(35, 16)
        Me.Rad_Hantei_M1.TabIndex = 0
        Me.Rad_Hantei_M1.Text = "＋"
        Me.Rad_Hantei_M1.UseVisualStyleBackColor = True
        '
        'Pic_G2
        '
        Me.Pic_G2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pic_G2.BackColor = System.Drawing.Color.White
        Me.Pic_G2.Location = New System.Drawing.Point(482, 236)
        Me.Pic_G2.Name = "Pic_G2"
        Me.Pic_G2.Size = New System.Drawing.Size(464, 351)
        Me.Pic_G2.TabIndex = 46
        Me.Pic_G2.TabStop = False
        '
        'Pic_G1
        '
        Me.Pic_G1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Pic_G1.BackColor = System.Drawing.Color.White
        Me.Pic_G1.Location = New System.Drawing.Point(12, 236)
        Me.Pic_G1.Name = "Pic_G1"
        Me.Pic_G1.Size = New System.Drawing.Size(464, 351)
        Me.Pic_G1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Pic_G1.TabIndex = 44
        Me.Pic_G1.TabStop = False
        '
        'But_Default
        '
        Me.But_Default.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.But_Default.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Default.Image = My.Resources.Resources.デフォルトに戻す_String_R
        Me.But_Default.Location = New System.Drawing.Point(12, 593)
        Me.But_Default.Name = "But_Default"
        Me.But_Default.Size = New System.Drawing.Size(55, 55)
        Me.But_Default.TabIndex = 10
        Me.But_Default.UseVisualStyleBackColor = True
        '
        'But_Cancel
        '
        Me.But_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_Cancel.Image = My.Resources.Resources.Graph_Cancel_String
        Me.But_Cancel.Location = New System.Drawing.Point(888, 593)
        Me.But_Cancel.Name = "But_Cancel"
        Me.But_Cancel.Size = New System.Drawing.Size(55, 55)
        Me.But_Cancel.TabIndex = 2
        Me.But_Cancel.UseVisualStyleBackColor = True
        '
        'But_OK
        '
        Me.But_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_OK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.But_OK.Image = My.Resources.Resources.Graph_OK_String
        Me.But_OK.Location = New System.Drawing.Point(824, 593)
        Me.But_OK.Name = "But_OK"
        Me.But_OK.Size = New System.Drawing.Size(55, 55)
        Me.But_OK.TabIndex = 1
        Me.But_OK.UseVisualStyleBackColor = True
        '
        'Frm_GraphSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 660)
        Me.ControlBox = False
        Me.Controls.Add(Me.Pic_G2)
        Me.Controls.Add(Me.Pic_G1)
        Me.Controls.Add(Me.But_Default)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.But_Cancel)
        Me.Controls.Add(Me.But_OK)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_GraphSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "グラフ設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Pic_Graph1_Cr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Graph1_Cr1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Pic_Graph2_Cr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Graph2_Cr1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.Pic_Weight_MCr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Weight_MW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Pic_Weight_PCr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Weight_PW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.Pic_BodyFatPer_MCr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_BodyFatPer_MW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.Pic_BodyFatPer_PCr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_BodyFatPer_PW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.Pic_Hantei_MCr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Hantei_MW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_G2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_G1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents But_OK As System.Windows.Forms.Button
    Friend WithEvents But_Cancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Rad_Graph1_P3 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph1_P2 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph1_P1 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph1_P4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Rad_Graph2_P4 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph2_P3 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph2_P2 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph2_P1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Pic_Graph1_Cr2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Graph1_Cr1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Pic_Graph2_Cr2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Graph2_Cr1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Rad_Weight_P1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Rad_Weight_P5 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_P4 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_P3 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_P2 As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Rad_Weight_M5 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_M4 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_M3 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_M2 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_M1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Rad_Weight_M7 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Weight_M6 As System.Windows.Forms.RadioButton
    Friend WithEvents Pic_Weight_MCr As System.Windows.Forms.PictureBox
    Friend WithEvents NUD_Weight_MW As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Pic_Weight_PCr As System.Windows.Forms.PictureBox
    Friend WithEvents NUD_Weight_PW As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Pic_BodyFatPer_MCr As System.Windows.Forms.PictureBox
    Friend WithEvents NUD_BodyFatPer_MW As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Rad_BodyFatPer_M7 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_M6 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_M5 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_M4 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_M3 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_M2 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_M1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Pic_BodyFatPer_PCr As System.Windows.Forms.PictureBox
    Friend WithEvents NUD_BodyFatPer_PW As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Rad_BodyFatPer_P5 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_P4 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_P3 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_P2 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_BodyFatPer_P1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Pic_Hantei_MCr As System.Windows.Forms.PictureBox
    Friend WithEvents NUD_Hantei_MW As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Rad_Hantei_M7 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Hantei_M6 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Hantei_M5 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Hantei_M4 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Hantei_M3 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Hantei_M2 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Hantei_M1 As System.Windows.Forms.RadioButton
    Friend WithEvents But_Default As System.Windows.Forms.Button
    Friend WithEvents Pic_G1 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_G2 As System.Windows.Forms.PictureBox
    Friend WithEvents Chk_Graph1 As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_Graph2 As System.Windows.Forms.CheckBox
    Friend WithEvents Rad_Graph1_P6 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph1_P5 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph2_P6 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Graph2_P5 As System.Windows.Forms.RadioButton
End Class
End Namespace
