' Main-screen jobs M7-M9 through the forms' own code, on a copy of the seed database opened as
' Frm_Login.DataBaseOpen does. Forms are made without being shown; Friend and Private members are
' reached by reflection.
Public Class FormsTests
    Implements IDisposable

    Private Shared ReadOnly App As Assembly = GetType(HealthCare.Frm_Login).Assembly
    Private Shared ReadOnly Common As Type = App.GetType("HealthCare.Mdl_Common", True)
    Private Const Flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "hcr" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Cn As ADODB.Connection = New ADODB.ConnectionClass

    Public Sub New()
        Directory.CreateDirectory(m_Dir)
        Dim db As String = Path.Combine(m_Dir, "HealthCare.hcr")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HealthCare.hbk"), db)
        Assert.True(CBool(App.GetType("HealthCare.Module_MicrosoftAccess", True).GetMethod("OpenDB").Invoke(Nothing, {m_Cn, db.Replace("/", "\")})))
        SetG("g_AppDB", m_Cn)
        SetG("g_Insdkey", 2)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Cn.Close()
        Directory.Delete(m_Dir, True)
    End Sub

    Private Shared Sub SetG(ByVal name As String, ByVal value As Object)
        Common.GetField(name).SetValue(Nothing, value)
    End Sub

    Private Shared Function GetG(ByVal name As String) As Object
        Return Common.GetField(name).GetValue(Nothing)
    End Function

    Private Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Dim p As PropertyInfo = t.GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(target)
        Return t.GetField(name, Flags).GetValue(target)
    End Function

    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Private Sub AddWeight(ByVal day As Date, ByVal weight As Double)
        m_Cn.Execute("INSERT INTO 履歴テーブル (Insdkey, 測定日, 年, 月, 日, 年月, 体重) VALUES (2, #" & day & "#, " & day.Year & ", " & day.Month & ", " & day.Day & ", """ & Format(day, "yyyy/MM") & """, " & weight & ")")
    End Sub

    <Fact>
    Public Sub M7_GraphViewAveragesEachOfTheLast12Months()
        Dim first As New Date(Today.Year, Today.Month, 1)
        AddWeight(first, 70)
        AddWeight(first.AddDays(1), 71)
        AddWeight(first.AddMonths(-11), 80.04)
        AddWeight(first.AddMonths(-12), 99)             ' 13 months back: outside the graph
        ' AVG_Graph reads the default Frm_Main instance's standard weight; that form needs a birthday.
        SetG("g_Birthday", "1980/05/03")
        Dim forms As Object = App.GetType("My.MyProject", True).GetProperty("Forms", Flags).GetValue(Nothing)
        CType(Member(Member(forms, "Frm_Main"), "Lbl_StandardWeight"), Windows.Forms.Label).Text = "63.6"
        Dim frm As New HealthCare.Frm_GraphView
        Invoke(frm, "AVG_Graph")
        Dim avg As Double() = CType(Member(frm, "d_yData"), Double())
        Dim labels As String() = CType(Member(frm, "s_xData"), String())
        Assert.Equal(70.5, avg(11))
        Assert.Equal(80.0, avg(0))
        Assert.Equal(10, avg.Count(Function(v) v = 0))
        Assert.Equal(Format(first, "yyyy/MM"), labels(11))
        Assert.Equal(Format(first.AddMonths(-11), "yyyy/MM"), labels(0))
        frm.Dispose()
    End Sub

    ' Frm_MokuhyouSetting as MokuhyouSetOpen(True, True) opens it at the first login, filled, then OK.
    Private Function SaveGoal(ByVal kind As Integer, ByVal fill As Action(Of Object)) As Object
        SetG("g_MokuhyouID", 0) : SetG("g_Stand", 150.0) : SetG("g_KikanDate", Today.AddYears(1))
        Dim frm As New HealthCare.Frm_MokuhyouSetting
        frm.g_FstSet = True
        frm.g_FstLogin = True
        Invoke(frm, "Frm_MokuhyouSetting_Load", frm, EventArgs.Empty)
        ' Filled before the kind is chosen: choosing a kind whose value is 0 asks for it (MsgBox).
        CType(Member(frm, "Txt_Stand"), Windows.Forms.NumericUpDown).Value = 170
        fill(frm)
        CType(Member(frm, "Cmb_MokuhyouSet"), Windows.Forms.ComboBox).SelectedIndex = kind
        Invoke(frm, "But_OK_Click", frm, EventArgs.Empty)
        Return frm
    End Function

    Private Shared Sub SetValue(ByVal frm As Object, ByVal name As String, ByVal value As Decimal)
        CType(Member(frm, name), Windows.Forms.NumericUpDown).Value = value
    End Sub

    <Fact>
    Public Sub M9_FirstGoalSettingWritesTheBasicRowForEachGoalKind()
        ' 0 diet: target weight; 1 keep: base weight and range; 2 body fat: target %; 3 free.
        Dim fills As Action(Of Object)() = {
            Sub(f) SetValue(f, "Txt_Weight", 65),
            Sub(f)
                SetValue(f, "Txt_Mokuhyou", 70)
                SetValue(f, "Txt_IjiHanni", 3)
            End Sub,
            Sub(f) SetValue(f, "Txt_BodyFatPer", 18),
            Sub(f) CType(Member(f, "Txt_BasisMemo"), Windows.Forms.TextBox).Text = "free"}
        For kind As Integer = 0 To 3
            m_Cn.Execute("DELETE FROM 基本情報")
            SaveGoal(kind, fills(kind))
            Dim rs As New ADODB.Recordset
            rs.Open("SELECT * FROM 基本情報 WHERE Insdkey = 2", m_Cn, 2, 1)
            Assert.False(rs.EOF)
            Assert.Equal(kind, CInt(rs.Fields("目標設定").Value))
            Assert.Equal(170.0, CDbl(rs.Fields("身長").Value))
            Assert.Equal(Today.AddYears(1), CDate(rs.Fields("期間日付").Value))
            Assert.Equal(Today, CDate(rs.Fields("期間開始日付").Value))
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
            Assert.Equal(kind, CInt(GetG("g_MokuhyouID")))
            Assert.Equal(170.0, CDbl(GetG("g_Stand")))
        Next
    End Sub

    <Fact>
    Public Sub M9_GoalSavedAgainUpdatesTheOneRowAndMarksTheChange()
        SaveGoal(0, Sub(f) SetValue(f, "Txt_Weight", 65))
        SaveGoal(0, Sub(f) SetValue(f, "Txt_Weight", 66))
        Assert.True(CBool(GetG("g_MokuhyouChange")))
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT COUNT(*) AS CNT FROM 基本情報 WHERE 目標体重 = 66", m_Cn, 2, 1)
        Assert.Equal(1, CInt(rs.Fields("CNT").Value))
        rs.Close()
    End Sub

    <Fact>
    Public Sub M8_DefaultThenOkStoresTheDefaultsInMySettings()
        Dim settings As Object = App.GetType("My.MySettings", True).GetProperty("Default").GetValue(Nothing)
        Dim setting As PropertyInfo = settings.GetType().GetProperty("g1_Config_Set")
        setting.SetValue(settings, 1)
        Dim frm As New HealthCare.Frm_GraphSetting
        Invoke(frm, "DefaultConfig", False)
        Assert.Equal(1, setting.GetValue(settings))              ' the controls only, until OK
        Invoke(frm, "SaveConfig", True)
        Assert.Equal(3, setting.GetValue(settings))              ' 体重＆体脂肪率
        Assert.Equal(4, settings.GetType().GetProperty("g2_Config_Set").GetValue(settings))   ' 判定
        frm.Dispose()
    End Sub
End Class
