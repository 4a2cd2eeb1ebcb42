Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_UserSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_UserSetting))
        Me.Txt_Memo = New System.Windows.Forms.TextBox()
        Me.Cmb_Sex = New System.Windows.Forms.ComboBox()
        Me.DtePic_Birthday = New System.Windows.Forms.DateTimePicker()
        Me.Txt_Name = New System.Windows.Forms.TextBox()
        Me.Txt_Password = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Txt_UserID = New System.Windows.Forms.TextBox()
        Me.LsV_User = New System.Windows.Forms.ListView()
        Me.LsV_User_ColuHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LsV_User_ColHeader_10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Chk_Msg = New System.Windows.Forms.CheckBox()
        Me.Chk_Himitu = New System.Windows.Forms.CheckBox()
        Me.Cmb_Keisyou = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.But_Clr6 = New System.Windows.Forms.Button()
        Me.But_Clr5 = New System.Windows.Forms.Button()
        Me.But_Clr4 = New System.Windows.Forms.Button()
        Me.But_Clr3 = New System.Windows.Forms.Button()
        Me.But_Clr2 = New System.Windows.Forms.Button()
        Me.But_Clr1 = New System.Windows.Forms.Button()
        Me.But_Clear = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Txt_PasswordAgain = New System.Windows.Forms.TextBox()
        Me.But_Close = New System.Windows.Forms.Button()
        Me.But_UserAdd = New System.Windows.Forms.Button()
        Me.But_UserDel = New System.Windows.Forms.Button()
        Me.But_UserEdit = New System.Windows.Forms.Button()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Txt_Memo
        '
        Me.Txt_Memo.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Memo.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Txt_Memo.Location = New System.Drawing.Point(109, 217)
        Me.Txt_Memo.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Txt_Memo.Name = "Txt_Memo"
        Me.Txt_Memo.Size = New System.Drawing.Size(647, 22)
        Me.Txt_Memo.TabIndex = 13
        Me.Txt_Memo.Visible = False
        '
        'Cmb_Sex
        '
        Me.Cmb_Sex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Sex.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_Sex.FormattingEnabled = True
        Me.Cmb_Sex.Items.AddRange(New Object() {"男", "女"})
        Me.Cmb_Sex.Location = New System.Drawing.Point(186, 186)
        Me.Cmb_Sex.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Cmb_Sex.Name = "Cmb_Sex"
        Me.Cmb_Sex.Size = New System.Drawing.Size(172, 23)
        Me.Cmb_Sex.TabIndex = 11
        '
        'DtePic_Birthday
        '
        Me.DtePic_Birthday.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DtePic_Birthday.Location = New System.Drawing.Point(186, 152)
        Me.DtePic_Birthday.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DtePic_Birthday.Name = "DtePic_Birthday"
        Me.DtePic_Birthday.Size = New System.Drawing.Size(172, 22)
        Me.DtePic_Birthday.TabIndex = 9
        Me.DtePic_Birthday.Value = New Date(2008, 3, 8, 0, 0, 0, 0)
        '
        'Txt_Name
        '
        Me.Txt_Name.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Name.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Txt_Name.Location = New System.Drawing.Point(186, 124)
        Me.Txt_Name.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Txt_Name.Name = "Txt_Name"
        Me.Txt_Name.Size = New System.Drawing.Size(277, 22)
        Me.Txt_Name.TabIndex = 6
        '
        'Txt_Password
        '
        Me.Txt_Password.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Password.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt_Password.Location = New System.Drawing.Point(186, 47)
        Me.Txt_Password.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Txt_Password.Name = "Txt_Password"
        Me.Txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.Txt_Password.Size = New System.Drawing.Size(277, 22)
        Me.Txt_Password.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 220)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "メモ"
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 189)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 15)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "性別"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 158)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "生年月日"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 127)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "氏名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 50)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "パスワード"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 19)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ログイン名"
        '
        'Txt_UserID
        '
        Me.Txt_UserID.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_UserID.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Txt_UserID.Location = New System.Drawing.Point(186, 16)
        Me.Txt_UserID.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Txt_UserID.Name = "Txt_UserID"
        Me.Txt_UserID.Size = New System.Drawing.Size(277, 22)
        Me.Txt_UserID.TabIndex = 0
        '
        'LsV_User
        '
        Me.LsV_User.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LsV_User.BackColor = System.Drawing.SystemColors.Window
        Me.LsV_User.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LsV_User.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LsV_User_ColuHeader_1, Me.LsV_User_ColHeader_2, Me.LsV_User_ColHeader_3, Me.LsV_User_ColHeader_4, Me.LsV_User_ColHeader_5, Me.LsV_User_ColHeader_6, Me.LsV_User_ColHeader_7, Me.LsV_User_ColHeader_8, Me.LsV_User_ColHeader_9, Me.LsV_User_ColHeader_10})
        Me.LsV_User.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LsV_User.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LsV_User.FullRowSelect = True
        Me.LsV_User.HideSelection = False
        Me.LsV_User.Location = New System.Drawing.Point(4, 3)
        Me.LsV_User.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.LsV_User.MultiSelect = False
        Me.LsV_User.Name = "LsV_User"
        Me.LsV_User.Size = New System.Drawing.Size(850, 264)
        Me.LsV_User.TabIndex = 0
        Me.LsV_User.UseCompatibleStateImageBehavior = False
        Me.LsV_User.View = System.Windows.Forms.View.Details
        '
        'LsV_User_ColuHeader_1
        '
        Me.LsV_User_ColuHeader_1.Text = "ログイン名"
        Me.LsV_User_ColuHeader_1.Width = 150
        '
        'LsV_User_ColHeader_2
        '
        Me.LsV_User_ColHeader_2.Text = "パスワード"
        Me.LsV_User_ColHeader_2.Width = 0
        '
        'LsV_User_ColHeader_3
        '
        Me.LsV_User_ColHeader_3.Text = "氏名"
        Me.LsV_User_ColHeader_3.Width = 150
        '
        'LsV_User_ColHeader_4
        '
        Me.LsV_User_ColHeader_4.Text = "生年月日"
        Me.LsV_User_ColHeader_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LsV_User_ColHeader_4.Width = 100
        '
        'LsV_User_ColHeader_5
        '
        Me.LsV_User_ColHeader_5.Text = "性別"
        Me.LsV_User_ColHeader_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LsV_User_ColHeader_5.Width = 50
        '
        'LsV_User_ColHeader_6
        '
        Me.LsV_User_ColHeader_6.Text = "メモ"
        Me.LsV_User_ColHeader_6.Width = 0
        '
        'LsV_User_ColHeader_7
        '
        Me.LsV_User_ColHeader_7.Text = "Insdkey"
        Me.LsV_User_ColHeader_7.Width = 0
        '
        'LsV_User_ColHeader_8
        '
        Me.LsV_User_ColHeader_8.Text = "敬称"
        Me.LsV_User_ColHeader_8.Width = 0
        '
        'LsV_User_ColHeader_9
        '
        Me.LsV_User_ColHeader_9.Text = "体重表示"
        Me.LsV_User_ColHeader_9.Width = 0
        '
        'LsV_User_ColHeader_10
        '
        Me.LsV_User_ColHeader_10.Text = "メッセージ表示"
        Me.LsV_User_ColHeader_10.Width = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 2)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LsV_User)
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Panel1MinSize = 150
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Chk_Msg)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Chk_Himitu)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cmb_Keisyou)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label11)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Clr6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Clr5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Clr4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Clr3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Clr2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Clr1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Clear)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Txt_PasswordAgain)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Txt_Memo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_Close)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cmb_Sex)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_UserAdd)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DtePic_Birthday)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_UserDel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Txt_Name)
        Me.SplitContainer1.Panel2.Controls.Add(Me.But_UserEdit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Txt_Password)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Txt_UserID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Panel2MinSize = 150
        Me.SplitContainer1.Size = New System.Drawing.Size(858, 598)
        Me.SplitContainer1.SplitterDistance = 270
        Me.SplitContainer1.TabIndex = 4
        '
        'Chk_Msg
        '
        Me.Chk_Msg.AutoSize = True
        Me.Chk_Msg.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Chk_Msg.Location = New System.Drawing.Point(19, 281)
        Me.Chk_Msg.Name = "Chk_Msg"
        Me.Chk_Msg.Size = New System.Drawing.Size(281, 19)
        Me.Chk_Msg.TabIndex = 15
        Me.Chk_Msg.Text = "ログイン後にメッセージを表示しない"
        Me.Chk_Msg.UseVisualStyleBackColor = True
        '
        'Chk_Himitu
        '
        Me.Chk_Himitu.AutoSize = True
        Me.Chk_Himitu.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Chk_Himitu.Location = New System.Drawing.Point(19, 256)
        Me.Chk_Himitu.Name = "Chk_Himitu"
        Me.Chk_Himitu.Size = New System.Drawing.Size(356, 19)
        Me.Chk_Himitu.TabIndex = 14
        Me.Chk_Himitu.Text = "ログイン画面に最後に保存した体重を表示しない"
        Me.Chk_Himitu.UseVisualStyleBackColor = True
        '
        'Cmb_Keisyou
        '
        Me.Cmb_Keisyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Keisyou.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_Keisyou.FormattingEnabled = True
        Me.Cmb_Keisyou.Items.AddRange(New Object() {"様", "さん", "殿", "ちゃん", "くん"})
        Me.Cmb_Keisyou.Location = New System.Drawing.Point(524, 126)
        Me.Cmb_Keisyou.Name = "Cmb_Keisyou"
        Me.Cmb_Keisyou.Size = New System.Drawing.Size(108, 21)
        Me.Cmb_Keisyou.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label11.Location = New System.Drawing.Point(106, 189)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 15)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "（必須）"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label10.Location = New System.Drawing.Point(106, 158)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 15)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "（必須）"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label9.Location = New System.Drawing.Point(106, 127)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 15)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "（必須）"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label8.Location = New System.Drawing.Point(106, 19)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 15)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "（必須）"
        '
        'But_Clr6
        '
        Me.But_Clr6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.But_Clr6.Image = My.Resources.Resources.format_16x16
        Me.But_Clr6.Location = New System.Drawing.Point(366, 186)
        Me.But_Clr6.Name = "But_Clr6"
        Me.But_Clr6.Size = New System.Drawing.Size(35, 24)
        Me.But_Clr6.TabIndex = 12
        Me.But_Clr6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Clr6.UseVisualStyleBackColor = True
        '
        'But_Clr5
        '
        Me.But_Clr5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.But_Clr5.Image = My.Resources.Resources.format_16x16
        Me.But_Clr5.Location = New System.Drawing.Point(365, 152)
        Me.But_Clr5.Name = "But_Clr5"
        Me.But_Clr5.Size = New System.Drawing.Size(35, 24)
        Me.But_Clr5.TabIndex = 10
        Me.But_Clr5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Clr5.UseVisualStyleBackColor = True
        '
        'But_Clr4
        '
        Me.But_Clr4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.But_Clr4.Image = My.Resources.Resources.format_16x16
        Me.But_Clr4.Location = New System.Drawing.Point(471, 124)
        Me.But_Clr4.Name = "But_Clr4"
        Me.But_Clr4.Size = New System.Drawing.Size(35, 24)
        Me.But_Clr4.TabIndex = 7
        Me.But_Clr4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Clr4.UseVisualStyleBackColor = True
        '
        'But_Clr3
        '
        Me.But_Clr3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.But_Clr3.Image = My.Resources.Resources.format_16x16
        Me.But_Clr3.Location = New System.Drawing.Point(471, 89)
        Me.But_Clr3.Name = "But_Clr3"
        Me.But_Clr3.Size = New System.Drawing.Size(35, 24)
        Me.But_Clr3.TabIndex = 5
        Me.But_Clr3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Clr3.UseVisualStyleBackColor = True
        '
        'But_Clr2
        '
        Me.But_Clr2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.But_Clr2.Image = My.Resources.Resources.format_16x16
        Me.But_Clr2.Location = New System.Drawing.Point(471, 47)
        Me.But_Clr2.Name = "But_Clr2"
        Me.But_Clr2.Size = New System.Drawing.Size(35, 24)
        Me.But_Clr2.TabIndex = 3
        Me.But_Clr2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Clr2.UseVisualStyleBackColor = True
        '
        'But_Clr1
        '
        Me.But_Clr1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.But_Clr1.Image = My.Resources.Resources.format_16x16
        Me.But_Clr1.Location = New System.Drawing.Point(471, 16)
        Me.But_Clr1.Name = "But_Clr1"
        Me.But_Clr1.Size = New System.Drawing.Size(35, 24)
        Me.But_Clr1.TabIndex = 1
        Me.But_Clr1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Clr1.UseVisualStyleBackColor = True
        '
        'But_Clear
        '
        Me.But_Clear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.But_Clear.Image = My.Resources.Resources.format
        Me.But_Clear.Location = New System.Drawing.Point(554, 16)
        Me.But_Clear.Name = "But_Clear"
        Me.But_Clear.Size = New System.Drawing.Size(55, 55)
        Me.But_Clear.TabIndex = 16
        Me.But_Clear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Clear.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 81)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 30)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "パスワード" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（再入力）"
        '
        'Txt_PasswordAgain
        '
        Me.Txt_PasswordAgain.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_PasswordAgain.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt_PasswordAgain.Location = New System.Drawing.Point(186, 89)
        Me.Txt_PasswordAgain.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Txt_PasswordAgain.Name = "Txt_PasswordAgain"
        Me.Txt_PasswordAgain.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.Txt_PasswordAgain.Size = New System.Drawing.Size(277, 22)
        Me.Txt_PasswordAgain.TabIndex = 4
        '
        'But_Close
        '
        Me.But_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_Close.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_Close.Image = My.Resources.Resources.Close_String
        Me.But_Close.Location = New System.Drawing.Point(798, 265)
        Me.But_Close.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.But_Close.Name = "But_Close"
        Me.But_Close.Size = New System.Drawing.Size(55, 55)
        Me.But_Close.TabIndex = 20
        Me.But_Close.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_Close.UseVisualStyleBackColor = True
        '
        'But_UserAdd
        '
        Me.But_UserAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_UserAdd.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_UserAdd.ForeColor = System.Drawing.Color.RoyalBlue
        Me.But_UserAdd.Image = My.Resources.Resources.User_Add_String
        Me.But_UserAdd.Location = New System.Drawing.Point(798, 10)
        Me.But_UserAdd.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.But_UserAdd.Name = "But_UserAdd"
        Me.But_UserAdd.Size = New System.Drawing.Size(55, 55)
        Me.But_UserAdd.TabIndex = 17
        Me.But_UserAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_UserAdd.UseVisualStyleBackColor = True
        '
        'But_UserDel
        '
        Me.But_UserDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_UserDel.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_UserDel.ForeColor = System.Drawing.Color.Maroon
        Me.But_UserDel.Image = My.Resources.Resources.User_Delete_String
        Me.But_UserDel.Location = New System.Drawing.Point(798, 180)
        Me.But_UserDel.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.But_UserDel.Name = "But_UserDel"
        Me.But_UserDel.Size = New System.Drawing.Size(55, 55)
        Me.But_UserDel.TabIndex = 19
        Me.But_UserDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_UserDel.UseVisualStyleBackColor = True
        '
        'But_UserEdit
        '
        Me.But_UserEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_UserEdit.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.But_UserEdit.ForeColor = System.Drawing.Color.ForestGreen
        Me.But_UserEdit.Image = My.Resources.Resources.User_Edit_String
        Me.But_UserEdit.Location = New System.Drawing.Point(798, 95)
        Me.But_UserEdit.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.But_UserEdit.Name = "But_UserEdit"
        Me.But_UserEdit.Size = New System.Drawing.Size(55, 55)
        Me.But_UserEdit.TabIndex = 18
        Me.But_UserEdit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.But_UserEdit.UseVisualStyleBackColor = True
        '
        'Frm_UserSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 612)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimumSize = New System.Drawing.Size(879, 639)
        Me.Name = "Frm_UserSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ユーザ情報管理"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents LsV_User As System.Windows.Forms.ListView
    Public WithEvents LsV_User_ColuHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents LsV_User_ColHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents LsV_User_ColHeader_3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LsV_User_ColHeader_4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LsV_User_ColHeader_5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LsV_User_ColHeader_6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LsV_User_ColHeader_7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Txt_UserID As System.Windows.Forms.TextBox
    Friend WithEvents Cmb_Sex As System.Windows.Forms.ComboBox
    Friend WithEvents DtePic_Birthday As System.Windows.Forms.DateTimePicker
    Friend WithEvents Txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Memo As System.Windows.Forms.TextBox
    Friend WithEvents But_UserAdd As System.Windows.Forms.Button
    Friend WithEvents But_Close As System.Windows.Forms.Button
    Friend WithEvents But_UserDel As System.Windows.Forms.Button
    Friend WithEvents But_UserEdit As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Txt_PasswordAgain As System.Windows.Forms.TextBox
    Friend WithEvents But_Clear As System.Windows.Forms.Button
    Friend WithEvents But_Clr1 As System.Windows.Forms.Button
    Friend WithEvents But_Clr6 As System.Windows.Forms.Button
    Friend WithEvents But_Clr5 As System.Windows.Forms.Button
    Friend WithEvents But_Clr4 As System.Windows.Forms.Button
    Friend WithEvents But_Clr3 As System.Windows.Forms.Button
    Friend WithEvents But_Clr2 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Cmb_Keisyou As System.Windows.Forms.ComboBox
    Friend WithEvents LsV_User_ColHeader_8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Chk_Himitu As System.Windows.Forms.CheckBox
    Friend WithEvents LsV_User_ColHeader_9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Chk_Msg As System.Windows.Forms.CheckBox
    Friend WithEvents LsV_User_ColHeader_10 As System.Windows.Forms.ColumnHeader
End Class
End Namespace
