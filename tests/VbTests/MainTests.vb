' Frm_Main (the main screen) through its own code, on a copy of the seed database HealthCare.hbk.
' The form is built but not shown; its Friend controls and Private members are reached by reflection.
' Dialogs the code opens (MsgBox, Frm_CheckMsg) are answered from a WinForms timer, as a user would.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MainTests
    Implements IDisposable

    Private Shared ReadOnly App As Assembly = GetType(HealthCare.Frm_Main).Assembly
    Private Shared ReadOnly Common As Type = App.GetType("HealthCare.Mdl_Common", True)
    Private Const All As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "hcr" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Cn As New ADODB.ConnectionClass
    Private m_Main As HealthCare.Frm_Main

    Public Sub New()
        Directory.CreateDirectory(m_Dir)
        Dim db As String = Path.Combine(m_Dir, "HealthCare.hcr")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HealthCare.hbk"), db)
        Assert.True(CBool(App.GetType("HealthCare.Module_MicrosoftAccess", True).GetMethod("OpenDB").Invoke(Nothing, New Object() {m_Cn, db.Replace("/", "\")})))
        ' As Frm_Login.Login leaves them for a user 男, born 1980/05/03, with a weight goal of 65 kg.
        SetG("g_AppDB", m_Cn) : SetG("g_DBOpen", True) : SetG("g_Insdkey", 1)
        SetG("g_Sex", "男") : SetG("g_Birthday", "1980/05/03") : SetG("g_Tassei", 0)
        SetG("g_MokuhyouID", 0) : SetG("g_MokuhyouTaijyuu", 65.0) : SetG("g_Keisan", 0) : SetG("g_Kaishichi", 74.0)
        SetG("g_KikanDateS", Today.AddDays(-30)) : SetG("g_CyuukanDate", Today.AddDays(-30)) : SetG("g_KikanDate", Today.AddDays(30))
        m_Cn.Execute("INSERT INTO 基本情報 (Insdkey, 身長, 目標体重, 期間開始日付, 途中経過報告日付, 開始値) VALUES (1, 170, 65, #" & Today.AddDays(-30) & "#, #" & Today.AddDays(-30) & "#, 74)")
        m_Main = New HealthCare.Frm_Main()
        C(Of NumericUpDown)("Txt_Stand").Value = 170
        C(Of Label)("Lbl_Age").Text = "46"
        C(Of ComboBox)("Cmb_StandardWeight").SelectedIndex = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Main.Dispose()
        m_Cn.Close()
        Directory.Delete(m_Dir, True)
    End Sub

    Private Shared Sub SetG(ByVal name As String, ByVal value As Object)
        Common.GetField(name).SetValue(Nothing, value)
    End Sub

    Private Function C(Of T)(ByVal name As String) As T
        Return CType(GetType(HealthCare.Frm_Main).GetProperty(name, All).GetValue(m_Main), T)
    End Function

    Private Function Run(ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return GetType(HealthCare.Frm_Main).GetMethod(name, All).Invoke(m_Main, args)
    End Function

    Private Function Scalar(ByVal sql As String) As Object
        Dim rs As New ADODB.Recordset
        rs.Open(sql, m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        Scalar = rs.Fields("V").Value
        rs.Close()
    End Function

    ' The inputs as a user fills them: the hidden mirrors and the BMI label follow by the form's own events.
    Private Sub Enter(ByVal day As Date, ByVal weight As Decimal, ByVal fat As Decimal, Optional ByVal memo As String = "")
        C(Of DateTimePicker)("DtePic_Date").Value = day
        C(Of NumericUpDown)("Txt_Weight").Value = weight
        C(Of NumericUpDown)("Txt_BodyFatPer").Value = fat
        C(Of TextBox)("Txt_Memo").Text = memo
    End Sub

    ' Runs act while a timer answers every dialog the code opens; returns the texts those dialogs showed.
    Private Function Answering(ByVal act As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                    If TypeOf f Is HealthCare.Frm_CheckMsg Then
                                        seen.Add(f.Text & ":" & CType(f.GetType().GetProperty("Lbl_Msg", All).GetValue(f), Label).Text)
                                        f.Close()
                                    ElseIf f IsNot m_Main AndAlso f.Modal Then
                                        ' MsgBox: answered Yes (OK where that is its only button).
                                        seen.Add(f.Text)
                                        f.DialogResult = DialogResult.Yes
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            act()
        Finally
            tm.Stop()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub M1_SaveWritesOneRowPerDayAndOverwrites()
        Enter(#3/5/2024#, 70.4D, 19.8D, "晴れ" & vbCrLf & "a, b")
        Assert.Equal("24.4", C(Of Label)("Lbl_BMI").Text)
        Assert.True(CBool(Run("SaveRirekiTable")))
        Enter(#3/5/2024#, 70.2D, 0D)
        Assert.True(CBool(Run("SaveRirekiTable")))
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM 履歴テーブル WHERE Insdkey = 1", m_Cn, 2, 1)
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
        Assert.Equal(170.0, Scalar("SELECT 身長 AS V FROM 基本情報 WHERE Insdkey = 1"))
    End Sub

    <Fact>
    Public Sub M1_SaveRefusesAMissingWeight()
        Enter(Today, 0D, 0D)
        Dim seen As List(Of String) = Answering(Sub() Assert.False(CBool(Run("SaveRirekiTable"))))
        Assert.Equal({"入力ｴﾗｰ"}, seen)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) AS V FROM 履歴テーブル")))
    End Sub

    <Fact>
    Public Sub M4_DeleteRemovesTheSelectedDay()
        For Each d As Date In {#3/5/2024#, #3/6/2024#}
            Enter(d, 70D, 0D)
            Run("SaveRirekiTable")
        Next
        C(Of RadioButton)("Rad_ALL").Checked = True
        Dim grid As DataGridView = C(Of DataGridView)("DGrid_Health")
        grid.Rows(1).Selected = True
        Dim seen As List(Of String) = Answering(Sub() Run("But_Delete_Click", Nothing, EventArgs.Empty))
        Assert.Equal({"確認"}, seen)
        Assert.Equal(1, grid.Rows.Count)
        Assert.Equal(#3/5/2024#, Scalar("SELECT 測定日 AS V FROM 履歴テーブル"))
    End Sub

    <Fact>
    Public Sub M5_FiltersRecallAndSortCompare()
        Dim days As Date() = {Today, Today.AddDays(-20), Today.AddMonths(-3), Today.AddMonths(-13)}
        For i As Integer = 0 To 3
            Enter(days(i), 70D + i, 20D, "line1" & vbCrLf & "line" & i)
            Run("SaveRirekiTable")
        Next
        Dim grid As DataGridView = C(Of DataGridView)("DGrid_Health")
        C(Of RadioButton)("Rad_ALL").Checked = True
        Assert.Equal(4, grid.Rows.Count)
        C(Of RadioButton)("Rad_Year").Checked = True
        Assert.Equal(3, grid.Rows.Count)
        C(Of RadioButton)("Rad_Month").Checked = True
        Assert.Equal(2, grid.Rows.Count)
        ' 年月指定: the chosen month, kept after a save in that month (the row saved shows).
        Run("SetSearchYM")
        C(Of RadioButton)("Rad_Other").Checked = True
        Dim ym As ComboBox = C(Of ComboBox)("Cmb_SearchYM")
        ym.SelectedIndex = ym.FindStringExact(Format(days(2), "yyyy/MM"))
        Assert.Equal(1, grid.Rows.Count)
        Enter(days(2).AddDays(If(days(2).Day = 1, 1, -1)), 75D, 0D)
        Run("SaveRirekiTable")
        Run("SearchDgridData")
        Assert.Equal(2, grid.Rows.Count)

        ' Recall a row into the inputs (the click handler reads the selected row).
        C(Of RadioButton)("Rad_ALL").Checked = True
        grid.Rows(0).Selected = True
        Run("DGrid_Health_MouseClick", grid, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(days(3), C(Of DateTimePicker)("DtePic_Date").Value)
        Assert.Equal(73D, C(Of NumericUpDown)("Txt_Weight").Value)
        Assert.Equal("line1" & vbCrLf & "line3", C(Of TextBox)("Txt_Memo").Text)

        ' Numeric sort of the weight, BMI and fat columns: "9.5" before "10", blank as 0.
        Dim e As New DataGridViewSortCompareEventArgs(grid.Columns(2), "9.5", "10", 0, 1)
        Run("DGrid_Health_SortCompare", grid, e)
        Assert.True(e.Handled)
        Assert.Equal(-1, e.SortResult)
        e = New DataGridViewSortCompareEventArgs(grid.Columns(4), Nothing, "0.5", 0, 1)
        Run("DGrid_Health_SortCompare", grid, e)
        Assert.Equal(-1, e.SortResult)
    End Sub

    <Fact>
    Public Sub M5_ChartLimitsFollowTheShownRows()
        For Each w As Integer In {60, 80}
            Enter(Today.AddYears(-2).AddDays(w), w, 0D)
            Run("SaveRirekiTable")
        Next
        Enter(Today, 70D, 0D)
        Run("SaveRirekiTable")
        C(Of RadioButton)("Rad_ALL").Checked = True
        C(Of RadioButton)("Rad_Month").Checked = True
        Dim f As Func(Of String, Object) = Function(n) GetType(HealthCare.Frm_Main).GetField(n, All).GetValue(m_Main)
        Assert.Equal(70.0, f("dWeightMax"))
        Assert.Equal(70.0, f("dWeightMin"))
    End Sub

    <Fact>
    Public Sub M2_M3_LiveValuesAndJudgement()
        Dim txtW As NumericUpDown = C(Of NumericUpDown)("Txt_Weight")
        txtW.Value = 70D
        Assert.Equal("24.2", C(Of Label)("Lbl_BMI").Text)
        For Each k As Object() In {New Object() {0, "63.6"}, New Object() {1, "63.9"}, New Object() {2, "63"}}
            Run("SetStandardWeight", k(0))
            Assert.Equal(k(1), C(Of Label)("Lbl_StandardWeight").Text)
        Next
        C(Of DateTimePicker)("DtePic_Date").Value = #5/2/2024#
        Assert.Equal("43", C(Of Label)("Lbl_Age").Text)

        ' Hantei: fat threshold 20 (男) / 30 (女) against BMI 18.5 and 25.
        For Each k As Object() In {New Object() {"男", 22.0, 25.0, 1}, New Object() {"女", 22.0, 25.0, 4}, New Object() {"男", 26.0, 25.0, 2},
                                   New Object() {"男", 26.0, 15.0, 5}, New Object() {"男", 18.0, 15.0, 3}, New Object() {"男", 22.0, 15.0, 4}}
            SetG("g_Sex", k(0))
            Assert.Equal(k(3), Run("Hantei", k(1), k(2)))
        Next
        SetG("g_Sex", "男")
        ' But_Hantei: type, obesity degree by BMI and fat mass.
        C(Of NumericUpDown)("Txt_BodyFatPer").Value = 25D
        Run("But_Hantei_Click", Nothing, EventArgs.Empty)
        Assert.Equal("かくれ肥満", C(Of Label)("Lbl_Hantei").Text)
        Assert.Equal("標準", C(Of Label)("Lbl_Himando").Text)
        Assert.Equal("17.5", C(Of Label)("Lbl_Taishibouryou").Text)
        For Each k As String() In {New String() {"18.4", "やせ"}, New String() {"25", "肥満1度"}, New String() {"35", "肥満3度"}, New String() {"40", "肥満4度"}}
            C(Of Label)("Lbl_BMI").Text = k(0)
            Run("SetHantei")
            Assert.Equal(k(1), C(Of Label)("Lbl_Himando").Text)
        Next
    End Sub

    <Fact>
    Public Sub M13_GetSeisekiPerGoal()
        Enter(Today, 70.4D, 0D)
        Assert.Equal(3.6, CDbl(Run("GetSeiseki", 0, False)), 6)
        Assert.Equal(5.4, CDbl(Run("GetSeiseki", 0, True)), 6)
        ' Body fat: none today and none since the start gives 999; else the last one recorded.
        Assert.Equal(999.0, Run("GetSeiseki", 2, False))
        Enter(Today.AddDays(-2), 70D, 24.5D)
        Run("SaveRirekiTable")
        Enter(Today, 70.4D, 0D)
        SetG("g_Kaishichi", 26.0) : SetG("g_MokuhyouTaishibou", 22.0)
        Assert.Equal(1.5, Run("GetSeiseki", 2, False))
        Assert.Equal(2.5, Run("GetSeiseki", 2, True))
        ' Keep weight 70 ± 3 %: 3 of 4 rows since the start are inside 67.9 - 72.1.
        SetG("g_IjiTaijyuu", 70.0) : SetG("g_IjiHanni", 3.0)
        For Each k As Object() In {New Object() {-1, 72.1D}, New Object() {-3, 73D}, New Object() {-4, 67.9D}}
            Enter(Today.AddDays(CInt(k(0))), CDec(k(1)), 0D)
            Run("SaveRirekiTable")
        Next
        Assert.Equal(75.0, Run("GetSeiseki", 1, False))
    End Sub

    <Fact>
    Public Sub M13_InterimReportOnceAWeek()
        Enter(Today, 70.4D, 0D)
        Dim seen As List(Of String) = Answering(Sub() Run("But_Save_Click", Nothing, EventArgs.Empty))
        Assert.Equal(1, seen.Count)
        Assert.Contains("途中経過の報告です:目標を決めてから少し経過しました。" & vbCr & "順調ですね。3.6 kg 減っていますよ。", seen(0))
        Assert.Equal(Today, Scalar("SELECT 途中経過報告日付 AS V FROM 基本情報"))
        ' A second save the same day gives no second report.
        Enter(Today, 70.2D, 0D)
        Assert.Empty(Answering(Sub() Run("But_Save_Click", Nothing, EventArgs.Empty)))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) AS V FROM 履歴テーブル")))
    End Sub
End Class
