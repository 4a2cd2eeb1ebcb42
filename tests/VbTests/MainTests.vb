' Frm_Main (the main screen) through its own code, on a copy of the seed database HealthCare.hbk.
' The form is built but not shown; its Friend controls and Private members are reached by reflection.
' Dialogs the code opens (MsgBox, Frm_CheckMsg) are answered from a WinForms timer, as a user would.

Public Class MainTests
    Inherits TestBase

    Private ReadOnly m_Main As HealthCare.Frm_Main

    Public Sub New()
        ' As Frm_Login.Login leaves them for a user 男, born 1980/05/03, with a weight goal of 65 kg.
        SetG("g_Insdkey", 1) : SetG("g_Sex", "男") : SetG("g_Birthday", "1980/05/03") : SetG("g_Tassei", 0)
        SetG("g_MokuhyouID", 0) : SetG("g_MokuhyouTaijyuu", 65.0) : SetG("g_Keisan", 0) : SetG("g_Kaishichi", 74.0)
        SetG("g_KikanDateS", Today.AddDays(-30)) : SetG("g_CyuukanDate", Today.AddDays(-30)) : SetG("g_KikanDate", Today.AddDays(30))
        m_Cn.Execute("INSERT INTO 基本情報 (Insdkey, 身長, 目標体重, 期間開始日付, 途中経過報告日付, 開始値) VALUES (1, 170, 65, #" & Today.AddDays(-30) & "#, #" & Today.AddDays(-30) & "#, 74)")
        m_Main = New HealthCare.Frm_Main()
        C(Of NumericUpDown)("Txt_Stand").Value = 170
        C(Of Label)("Lbl_Age").Text = "46"
        C(Of ComboBox)("Cmb_StandardWeight").SelectedIndex = 0
    End Sub

    Public Overrides Sub Dispose()
        m_Main.Dispose()
        MyBase.Dispose()
    End Sub

    Private Function C(Of T)(ByVal name As String) As T
        Return CType(Member(m_Main, name), T)
    End Function

    ' The inputs as a user fills them: the hidden mirrors and the BMI label follow by the form's own events.
    Private Sub Enter(ByVal day As Date, ByVal weight As Decimal, ByVal fat As Decimal, Optional ByVal memo As String = "")
        C(Of DateTimePicker)("DtePic_Date").Value = day
        C(Of NumericUpDown)("Txt_Weight").Value = weight
        C(Of NumericUpDown)("Txt_BodyFatPer").Value = fat
        C(Of TextBox)("Txt_Memo").Text = memo
    End Sub

    <Fact>
    Public Sub SaveWritesOneRowPerDayAndOverwrites()
        Enter(#3/5/2024#, 70.4D, 19.8D, "晴れ" & vbCrLf & "a, b")
        Assert.Equal("24.4", C(Of Label)("Lbl_BMI").Text)
        Assert.True(CBool(Run(m_Main, "SaveRirekiTable")))
        Enter(#3/5/2024#, 70.2D, 0D)
        Assert.True(CBool(Run(m_Main, "SaveRirekiTable")))
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM 履歴テーブル WHERE Insdkey = 1", m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        Assert.Equal(#3/5/2024#, rs.Fields("測定日").Value)
        Assert.Equal("2024/03", rs.Fields("年月").Value)
        Assert.Equal(70.2, rs.Fields("体重").Value)
        Assert.Equal(24.3, rs.Fields("BMI").Value)
        Assert.Equal(63.6, rs.Fields("標準体重").Value)
        ' A blank body fat keeps the values saved earlier that day.
        Assert.Equal(19.8, rs.Fields("体脂肪率").Value)
        Assert.Equal(13.94, rs.Fields("体脂肪量").Value)
        Assert.Equal(43, rs.Fields("年齢").Value)
        Assert.Equal("", rs.Fields("メモ").Value)
        rs.MoveNext()
        Assert.True(rs.EOF)
        rs.Close()
        Assert.Equal(170.0, Scalar("SELECT 身長 FROM 基本情報 WHERE Insdkey = 1"))
    End Sub

    <Fact>
    Public Sub SaveRefusesAMissingWeight()
        Enter(Today, 0D, 0D)
        Assert.Contains(":入力ｴﾗｰ:", Assert.Single(Answering(Sub() Assert.False(CBool(Run(m_Main, "SaveRirekiTable"))))))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM 履歴テーブル")))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedDay()
        For Each d As Date In {#3/5/2024#, #3/6/2024#}
            Enter(d, 70D, 0D)
            Run(m_Main, "SaveRirekiTable")
        Next
        C(Of RadioButton)("Rad_ALL").Checked = True
        Dim grid As DataGridView = C(Of DataGridView)("DGrid_Health")
        grid.Rows(1).Selected = True
        Assert.Contains(":確認:", Assert.Single(Answering(Sub() Run(m_Main, "But_Delete_Click", Nothing, EventArgs.Empty))))
        Assert.Equal(1, grid.Rows.Count)
        Assert.Equal(#3/5/2024#, Scalar("SELECT 測定日 FROM 履歴テーブル"))
    End Sub

    <Fact>
    Public Sub FiltersRecallAndSortCompare()
        Dim days As Date() = {Today, Today.AddDays(-20), Today.AddMonths(-3), Today.AddMonths(-13)}
        For i As Integer = 0 To 3
            Enter(days(i), 70D + i, 20D, "line1" & vbCrLf & "line" & i)
            Run(m_Main, "SaveRirekiTable")
        Next
        Dim grid As DataGridView = C(Of DataGridView)("DGrid_Health")
        C(Of RadioButton)("Rad_ALL").Checked = True
        Assert.Equal(4, grid.Rows.Count)
        C(Of RadioButton)("Rad_Year").Checked = True
        Assert.Equal(3, grid.Rows.Count)
        C(Of RadioButton)("Rad_Month").Checked = True
        Assert.Equal(2, grid.Rows.Count)
        ' 年月指定: the chosen month, kept after a save in that month (the row saved shows).
        Run(m_Main, "SetSearchYM")
        C(Of RadioButton)("Rad_Other").Checked = True
        Dim ym As ComboBox = C(Of ComboBox)("Cmb_SearchYM")
        ym.SelectedIndex = ym.FindStringExact(Format(days(2), "yyyy/MM"))
        Assert.Equal(1, grid.Rows.Count)
        Enter(days(2).AddDays(If(days(2).Day = 1, 1, -1)), 75D, 0D)
        Run(m_Main, "SaveRirekiTable")
        Run(m_Main, "SearchDgridData")
        Assert.Equal(2, grid.Rows.Count)

        ' Recall a row into the inputs (the click handler reads the selected row).
        C(Of RadioButton)("Rad_ALL").Checked = True
        grid.Rows(0).Selected = True
        Run(m_Main, "DGrid_Health_MouseClick", grid, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(days(3), C(Of DateTimePicker)("DtePic_Date").Value)
        Assert.Equal(73D, C(Of NumericUpDown)("Txt_Weight").Value)
        Assert.Equal("line1" & vbCrLf & "line3", C(Of TextBox)("Txt_Memo").Text)

        ' Numeric sort of the weight, BMI and fat columns: "9.5" before "10", blank as 0.
        Dim e As New DataGridViewSortCompareEventArgs(grid.Columns(2), "9.5", "10", 0, 1)
        Run(m_Main, "DGrid_Health_SortCompare", grid, e)
        Assert.True(e.Handled)
        Assert.Equal(-1, e.SortResult)
        e = New DataGridViewSortCompareEventArgs(grid.Columns(4), Nothing, "0.5", 0, 1)
        Run(m_Main, "DGrid_Health_SortCompare", grid, e)
        Assert.Equal(-1, e.SortResult)
    End Sub

    <Fact>
    Public Sub ChartLimitsFollowTheShownRows()
        For Each w As Integer In {60, 80}
            Enter(Today.AddYears(-2).AddDays(w), w, 0D)
            Run(m_Main, "SaveRirekiTable")
        Next
        Enter(Today, 70D, 0D)
        Run(m_Main, "SaveRirekiTable")
        ' A null body-fat ratio, as an old database can hold, is shown as unmeasured.
        m_Cn.Execute("UPDATE 履歴テーブル SET 体脂肪率 = NULL")
        C(Of RadioButton)("Rad_ALL").Checked = True
        C(Of RadioButton)("Rad_Month").Checked = True
        Assert.Equal(70.0, Member(m_Main, "dWeightMax"))
        Assert.Equal(70.0, Member(m_Main, "dWeightMin"))
    End Sub

    <Fact>
    Public Sub LiveValuesAndJudgement()
        Dim txtW As NumericUpDown = C(Of NumericUpDown)("Txt_Weight")
        txtW.Value = 70D
        Assert.Equal("24.2", C(Of Label)("Lbl_BMI").Text)
        ' The method picked in the list gives the standard weight.
        For Each k As Object() In {New Object() {1, "63.9"}, New Object() {2, "63"}, New Object() {0, "63.6"}}
            C(Of ComboBox)("Cmb_StandardWeight").SelectedIndex = k(0)
            Assert.Equal(k(1), C(Of Label)("Lbl_StandardWeight").Text)
        Next
        C(Of DateTimePicker)("DtePic_Date").Value = #5/2/2024#
        Assert.Equal("43", C(Of Label)("Lbl_Age").Text)

        ' Hantei: fat threshold 20 (男) / 30 (女) against BMI 18.5 and 25.
        For Each k As Object() In {New Object() {"男", 22.0, 25.0, 1}, New Object() {"女", 22.0, 25.0, 4}, New Object() {"男", 26.0, 25.0, 2},
                                   New Object() {"男", 26.0, 15.0, 5}, New Object() {"男", 18.0, 15.0, 3}, New Object() {"男", 22.0, 15.0, 4}}
            SetG("g_Sex", k(0))
            Assert.Equal(k(3), Run(m_Main, "Hantei", k(1), k(2)))
        Next
        SetG("g_Sex", "男")
        ' But_Hantei: type, obesity degree by BMI and fat mass.
        C(Of NumericUpDown)("Txt_BodyFatPer").Value = 25D
        Run(m_Main, "But_Hantei_Click", Nothing, EventArgs.Empty)
        Assert.Equal("かくれ肥満", C(Of Label)("Lbl_Hantei").Text)
        Assert.Equal("標準", C(Of Label)("Lbl_Himando").Text)
        Assert.Equal("17.5", C(Of Label)("Lbl_Taishibouryou").Text)
        For Each k As String() In {New String() {"18.4", "やせ"}, New String() {"25", "肥満1度"}, New String() {"35", "肥満3度"}, New String() {"40", "肥満4度"}}
            C(Of Label)("Lbl_BMI").Text = k(0)
            Run(m_Main, "SetHantei")
            Assert.Equal(k(1), C(Of Label)("Lbl_Himando").Text)
        Next
    End Sub

    <Fact>
    Public Sub GetSeisekiPerGoal()
        Enter(Today, 70.4D, 0D)
        Assert.Equal(3.6, CDbl(Run(m_Main, "GetSeiseki", 0, False)), 6)
        Assert.Equal(5.4, CDbl(Run(m_Main, "GetSeiseki", 0, True)), 6)
        ' Body fat: none today and none since the start gives 999; else the last one recorded.
        Assert.Equal(999.0, Run(m_Main, "GetSeiseki", 2, False))
        Enter(Today.AddDays(-2), 70D, 24.5D)
        Run(m_Main, "SaveRirekiTable")
        Enter(Today, 70.4D, 0D)
        SetG("g_Kaishichi", 26.0) : SetG("g_MokuhyouTaishibou", 22.0)
        Assert.Equal(1.5, Run(m_Main, "GetSeiseki", 2, False))
        Assert.Equal(2.5, Run(m_Main, "GetSeiseki", 2, True))
        ' Keep weight 70 ± 3 %: 3 of 4 rows since the start are inside 67.9 - 72.1.
        SetG("g_IjiTaijyuu", 70.0) : SetG("g_IjiHanni", 3.0)
        For Each k As Object() In {New Object() {-1, 72.1D}, New Object() {-3, 73D}, New Object() {-4, 67.9D}}
            Enter(Today.AddDays(CInt(k(0))), CDec(k(1)), 0D)
            Run(m_Main, "SaveRirekiTable")
        Next
        Assert.Equal(75.0, Run(m_Main, "GetSeiseki", 1, False))
    End Sub

    <Fact>
    Public Sub InterimReportOnceAWeek()
        Enter(Today, 70.4D, 0D)
        Dim seen As String = Assert.Single(Answering(Sub() Run(m_Main, "But_Save_Click", Nothing, EventArgs.Empty)))
        Assert.StartsWith("Frm_CheckMsg:途中経過の報告です:", seen)
        Assert.Contains("目標を決めてから少し経過しました。" & vbCr & "順調ですね。3.6 kg 減っていますよ。", seen)
        Assert.Equal(Today, Scalar("SELECT 途中経過報告日付 FROM 基本情報"))
        ' A second save the same day gives no second report.
        Enter(Today, 70.2D, 0D)
        Assert.Empty(Answering(Sub() Run(m_Main, "But_Save_Click", Nothing, EventArgs.Empty)))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM 履歴テーブル")))
    End Sub

    <Fact>
    Public Sub OutputWritesTheShownRowsToTheChosenCsv()
        For Each d As Date In {#3/5/2024#, #3/6/2024#}
            Enter(d, 70.4D, 20D, "晴れ")
            Run(m_Main, "SaveRirekiTable")
        Next
        ' A diary with a comma stays one field
        Enter(#3/7/2024#, 70.4D, 20D, "晴れ, 散歩")
        Run(m_Main, "SaveRirekiTable")
        C(Of RadioButton)("Rad_ALL").Checked = True
        C(Of Label)("Lbl_Name").Text = "山田" : C(Of Label)("Lbl_Sex").Text = "男" : C(Of Label)("Lbl_Birthday").Text = "1980/05/03"
        Dim csv As String = Path.Combine(m_Dir, "out.csv")
        Assert.Contains(":完了:ファイル出力が完了しました。", Answering(Sub() Run(m_Main, "But_Output_Click", Nothing, EventArgs.Empty), fileName:=csv).Last())
        Assert.Equal({"氏名,山田", "性別,男", "生年月日,1980/05/03", "", "日付,年齢,体重,BMI,体脂肪率,体脂肪量,判定,肥満度,身長,標準体重,日記",
                      "2024/03/05,43,70.4,24.4,20,14.08,,,170,63.6,晴れ", "2024/03/06,43,70.4,24.4,20,14.08,,,170,63.6,晴れ",
                      "2024/03/07,43,70.4,24.4,20,14.08,,,170,63.6,""晴れ, 散歩"""}, File.ReadAllLines(csv))
    End Sub
End Class
