' The graph view, graph settings and goal settings screens through the forms' own code, on a copy
' of the seed database opened as Frm_Login.DataBaseOpen does. Forms are made without being shown;
' Friend and Private members are reached by reflection.
Public Class FormsTests
    Inherits TestBase

    ''' <summary>
    ''' Every test here works on user key 2: AddWeight inserts rows under that key and SaveGoal's
    ''' checks read Insdkey = 2, so these must stay in step with this value.
    ''' </summary>
    Public Sub New()
        SetG("g_Insdkey", 2)
    End Sub

    Private Sub AddWeight(ByVal day As Date, ByVal weight As Double)
        ' The date goes in as a # literal and the weight as plain text, both in the current
        ' culture's form. The year/month text is quoted with doubled quotes, as the program's own
        ' SQL does.
        m_Cn.Execute("INSERT INTO 履歴テーブル (Insdkey, 測定日, 年, 月, 日, 年月, 体重) VALUES (2, #" & day & "#, " & day.Year & ", " & day.Month & ", " & day.Day & ", """ & Format(day, "yyyy/MM") & """, " & weight & ")")
    End Sub

    <Fact>
    Public Sub GraphViewAveragesEachOfTheLast12Months()
        ' The first day of the current month is the newest of the twelve monthly slots the graph
        ' fills.
        Dim first As New Date(Today.Year, Today.Month, 1)
        AddWeight(first, 70)
        AddWeight(first.AddDays(1), 71)
        AddWeight(first.AddMonths(-11), 80.04)
        ' Eleven months back lands in slot 0. Twelve months back falls one slot before it, so the
        ' 99 must not reach any average.
        AddWeight(first.AddMonths(-12), 99)             ' 13 months back: outside the graph
        ' AVG_Graph reads the default Frm_Main instance's standard weight; that form needs a birthday.
        SetG("g_Birthday", "1980/05/03")
        Dim forms As Object = App.GetType("My.MyProject", True).GetProperty("Forms", All).GetValue(Nothing)
        ' The label is set directly on the default Frm_Main instance, since that is where
        ' AVG_Graph reads the standard weight.
        CType(Member(Member(forms, "Frm_Main"), "Lbl_StandardWeight"), Label).Text = "63.6"
        Dim frm As New HealthCare.Frm_GraphView
        Run(frm, "AVG_Graph")
        Dim avg As Double() = CType(Member(frm, "d_yData"), Double())
        Dim labels As String() = CType(Member(frm, "s_xData"), String())
        ' Worked example: (70 + 71) / 2 = 70.5 in slot 11, and the lone 80.04 comes back as 80.0
        ' in slot 0. The ten months between have no rows and stay 0.
        Assert.Equal(70.5, avg(11))
        Assert.Equal(80.0, avg(0))
        Assert.Equal(10, avg.Count(Function(v) v = 0))
        Assert.Equal(Format(first, "yyyy/MM"), labels(11))
        Assert.Equal(Format(first.AddMonths(-11), "yyyy/MM"), labels(0))
        frm.Dispose()
    End Sub

    ' Frm_MokuhyouSetting as MokuhyouSetOpen(True, True) opens it at the first login, filled, then OK.
    Private Function SaveGoal(ByVal kind As Integer, ByVal fill As Action(Of Object)) As Object
        ' The globals are reset on each call so that one goal kind's values do not carry into the
        ' next. The end date a year ahead passes the later-end-date check.
        SetG("g_MokuhyouID", 0) : SetG("g_Stand", 150.0) : SetG("g_KikanDate", Today.AddYears(1))
        SetG("g_MokuhyouTaijyuu", 0.0) : SetG("g_IjiTaijyuu", 0.0) : SetG("g_IjiHanni", 0.0) : SetG("g_MokuhyouTaishibou", 0.0)
        Dim frm As New HealthCare.Frm_MokuhyouSetting
        ' Both flags are set before Load runs, because Load reads them to decide how the form
        ' opens.
        frm.g_FstSet = True
        frm.g_FstLogin = True
        Run(frm, "Frm_MokuhyouSetting_Load", frm, EventArgs.Empty)
        ' Filled before the kind is chosen: choosing a kind whose value is 0 asks for it (MsgBox).
        CType(Member(frm, "Txt_Stand"), NumericUpDown).Value = 170
        fill(frm)
        CType(Member(frm, "Cmb_MokuhyouSet"), ComboBox).SelectedIndex = kind
        Run(frm, "But_OK_Click", frm, EventArgs.Empty)
        ' The form is returned undisposed, and the caller decides when to dispose it.
        Return frm
    End Function

    Private Shared Sub SetValue(ByVal frm As Object, ByVal name As String, ByVal value As Decimal)
        CType(Member(frm, name), NumericUpDown).Value = value
    End Sub

    <Fact>
    Public Sub FirstGoalSettingWritesTheBasicRowForEachGoalKind()
        ' 0 diet: target weight; 1 keep: base weight and range; 2 body fat: target %; 3 free.
        Dim fills As Action(Of Object)() = {
            Sub(f) SetValue(f, "Txt_Weight", 65),
            Sub(f)
                SetValue(f, "Txt_Mokuhyou", 70)
                SetValue(f, "Txt_IjiHanni", 3)
            End Sub,
            Sub(f) SetValue(f, "Txt_BodyFatPer", 18),
            Sub(f) CType(Member(f, "Txt_BasisMemo"), TextBox).Text = "free"}
        For kind As Integer = 0 To 3
            ' The table is emptied for each kind, so each pass takes the first-setting path that
            ' adds the row.
            m_Cn.Execute("DELETE FROM 基本情報")
            SaveGoal(kind, fills(kind))
            Dim rs As New ADODB.Recordset
            rs.Open("SELECT * FROM 基本情報 WHERE Insdkey = 2", m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            Assert.False(rs.EOF)
            Assert.Equal(kind, CInt(rs.Fields("目標設定").Value))
            Assert.Equal(170.0, CDbl(rs.Fields("身長").Value))
            Assert.Equal(Today.AddYears(1), CDate(rs.Fields("期間日付").Value))
            Assert.Equal(Today, CDate(rs.Fields("期間開始日付").Value))
            ' The expected remark date is one year before today.
            Assert.Equal(Today.AddYears(-1), CDate(rs.Fields("一言日付").Value))
            Select Case kind
                Case 0 : Assert.Equal(65.0, CDbl(rs.Fields("目標体重").Value))
                Case 1
                    Assert.Equal(70.0, CDbl(rs.Fields("現状体重").Value))
                    Assert.Equal(3.0, CDbl(rs.Fields("現状維持").Value))
                Case 2 : Assert.Equal(18.0, CDbl(rs.Fields("目標体脂肪率").Value))
                Case 3 : Assert.Equal("free", CStr(rs.Fields("メモ").Value))
            End Select
            rs.Close()
            ' After OK, the form also copies the saved goal kind and height into the globals.
            Assert.Equal(kind, CInt(GetG("g_MokuhyouID")))
            Assert.Equal(170.0, CDbl(GetG("g_Stand")))
        Next
    End Sub

    <Fact>
    Public Sub GoalSavedAgainUpdatesTheOneRowAndMarksTheChange()
        SaveGoal(0, Sub(f) SetValue(f, "Txt_Weight", 65))
        ' Saving again with 66 updates the existing row instead of adding a second one, and sets
        ' the change flag.
        SaveGoal(0, Sub(f) SetValue(f, "Txt_Weight", 66))
        Assert.True(CBool(GetG("g_MokuhyouChange")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM 基本情報 WHERE 目標体重 = 66")))
    End Sub

    <Fact>
    Public Sub DefaultThenOkStoresTheDefaultsInMySettings()
        Dim settings As Object = App.GetType("My.MySettings", True).GetProperty("Default").GetValue(Nothing)
        Dim setting As PropertyInfo = settings.GetType().GetProperty("g1_Config_Set")
        setting.SetValue(settings, 1)
        Dim frm As New HealthCare.Frm_GraphSetting
        ' DefaultConfig(False) resets only the controls. The settings change only when
        ' SaveConfig(True) runs, as OK would call it.
        Run(frm, "DefaultConfig", False)
        Assert.Equal(1, setting.GetValue(settings))              ' the controls only, until OK
        Run(frm, "SaveConfig", True)
        Assert.Equal(3, setting.GetValue(settings))              ' 体重＆体脂肪率
        Assert.Equal(4, settings.GetType().GetProperty("g2_Config_Set").GetValue(settings))   ' 判定
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub GoalIsNotSavedWithoutHeightKeepWeightOrALaterEndDate()
        ' With the table empty, a count of 0 at the end shows that none of the refused attempts
        ' wrote a row.
        m_Cn.Execute("DELETE FROM 基本情報")
        ' The message But_OK_Click shows last (choosing a kind may first ask for its value).
        Dim refused As Func(Of Integer, Action(Of Object), String) = Function(kind, fill) Answering(Sub() SaveGoal(kind, fill).Dispose()).Last()
        Assert.Contains("身長を設定してください。", refused(0, Sub(f) SetValue(f, "Txt_Stand", 0)))
        Assert.Contains("現状維持を設定する場合は、維持する基準の体重を設定してください。", refused(1, Sub(f) SetValue(f, "Txt_IjiHanni", 3)))
        ' Here only the base weight is filled, so the keep range stays at 0 and is refused with
        ' its own message.
        Assert.Contains("0 % は厳しいのでは？", refused(1, Sub(f) SetValue(f, "Txt_Mokuhyou", 70)))
        ' An end date of today is refused, because the end date must be tomorrow or later.
        Assert.Contains("期間の日付は、明日以降に設定してください。", refused(3, Sub(f) CType(Member(f, "DtePic_Date"), DateTimePicker).Value = Today))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM 基本情報")))
    End Sub
End Class
