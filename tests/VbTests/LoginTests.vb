' Start-up settings, login and user management through Frm_Login's and Frm_UserSetting's own code,
' on a copy of the seed database. Run under Xvfb: the message boxes and dialogs the program shows are
' answered by a timer, as a user would, and what they said is returned.

Public Class LoginTests
    Implements IDisposable

    Private Shared ReadOnly App As Assembly = GetType(HealthCare.Frm_Login).Assembly
    Private Shared ReadOnly Common As Type = App.GetType("HealthCare.Mdl_Common", True)
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "hcr" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(m_Dir)
        Dim sPath As String = Path.Combine(m_Dir, "HealthCare.hcr")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HealthCare.hbk"), sPath)
        Common.GetField("g_mdbPath").SetValue(Nothing, sPath)
        Common.GetField("g_DBOpen").SetValue(Nothing, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim cn As Object = Common.GetField("g_AppDB").GetValue(Nothing)
        If CBool(Common.GetField("g_DBOpen").GetValue(Nothing)) AndAlso cn IsNot Nothing Then cn.Close()
        Common.GetField("g_DBOpen").SetValue(Nothing, False)
        Directory.Delete(m_Dir, True)
    End Sub

    Private Shared Function Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Private Shared Sub SetText(ByVal frm As Form, ByVal name As String, ByVal text As String)
        frm.Controls.Find(name, True)(0).Text = text
    End Sub

    ' Runs act; each modal form or message box shown meanwhile is recorded (name and its texts) and answered.
    Private Shared Function Shown(ByVal act As Action, Optional ByVal answer As DialogResult = DialogResult.OK) As String
        Dim seen As String = ""
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Modal AndAlso f.Visible Then
                                       seen &= f.Name & ":" & f.Text & "|" & String.Join("|", f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance) _
                                           .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))) & vbLf
                                       f.DialogResult = answer
                                   End If
                               Next
                           End Sub
        t.Start()
        act()
        t.Stop()
        Return seen
    End Function

    <Fact>
    Public Sub IniValues_RoundTrip()
        Dim ini As Type = App.GetType("HealthCare.Module_IniFile", True)
        Dim sFile As String = Path.Combine(m_Dir, "HealthCare.ini")
        File.WriteAllText(sFile, "[hcrInfo]" & vbCrLf & "url=http://127.0.0.1:8088/info/hcrInfo.dls" & vbCrLf)
        ' As Frm_Login writes the sponsor-offer flag and reads it and the info address back
        ini.GetMethod("WriteIniStr").Invoke(Nothing, New Object() {"DlgView", "HealthCare", "1", sFile, False})
        Assert.Equal("1", ini.GetMethod("ReadIniStr").Invoke(Nothing, New Object() {"DlgView", "HealthCare", "0", 256, sFile, True}))
        Assert.Equal("http://127.0.0.1:8088/info/hcrInfo.dls", ini.GetMethod("ReadIniStr").Invoke(Nothing, New Object() {"hcrInfo", "url", "", 256, sFile, True}))
        ini.GetMethod("WriteIniStr").Invoke(Nothing, New Object() {"DlgView", "HealthCare", "", sFile, True})
        Assert.Equal("0", ini.GetMethod("ReadIniStr").Invoke(Nothing, New Object() {"DlgView", "HealthCare", "0", 256, sFile, True}))
    End Sub

    ' Adds, edits and deletes a user with Frm_UserSetting's buttons; returns the form, still open.
    Private Function AddUser(ByVal id As String, ByVal pass As String) As HealthCare.Frm_UserSetting
        Dim cn As New ADODB.ConnectionClass
        Assert.True(CBool(App.GetType("HealthCare.Module_MicrosoftAccess").GetMethod("OpenDB").Invoke(Nothing, New Object() {cn, Common.GetField("g_mdbPath").GetValue(Nothing)})))
        Common.GetField("g_AppDB").SetValue(Nothing, cn)
        Common.GetField("g_DBOpen").SetValue(Nothing, True)
        Dim frm As New HealthCare.Frm_UserSetting
        frm.Show()
        SetText(frm, "Txt_UserID", id)
        SetText(frm, "Txt_Password", pass)
        SetText(frm, "Txt_PasswordAgain", pass)
        SetText(frm, "Txt_Name", "山田")
        Assert.Equal("", Shown(Sub() Run(frm, "But_UserAdd_Click", frm, EventArgs.Empty)))
        Return frm
    End Function

    <Fact>
    Public Sub UserSetting_AddsEditsAndDeletesAUser()
        Dim frm As HealthCare.Frm_UserSetting = AddUser("taro", "")
        Dim lsv As ListView = CType(frm.Controls.Find("LsV_User", True)(0), ListView)
        Assert.Equal("taro", lsv.Items(0).Text)
        ' A second user with the same ID is refused
        Assert.Contains("同一名称のログインID", Shown(Sub() Run(frm, "But_UserAdd_Click", frm, EventArgs.Empty)))
        lsv.Items(0).Selected = True
        SetText(frm, "Txt_Name", "山田太郎")
        Assert.Equal("", Shown(Sub() Run(frm, "But_UserEdit_Click", frm, EventArgs.Empty)))
        Assert.Equal("山田太郎", lsv.Items(0).SubItems(2).Text)
        lsv.Items(0).Selected = True
        Assert.Contains("削除してもよろしいですか", Shown(Sub() Run(frm, "But_UserDel_Click", frm, EventArgs.Empty), DialogResult.Yes))
        Assert.Equal(0, lsv.Items.Count)
        frm.Close()
    End Sub

    Private Shared Function Login(ByVal id As String, ByVal pass As String) As String
        Dim frm As New HealthCare.Frm_Login
        SetText(frm, "Cmb_UserID", id)
        SetText(frm, "Txt_Password", pass)
        Login = Shown(Sub() Run(frm, "Login"), DialogResult.Cancel)
        frm.Dispose()
    End Function

    <Fact>
    Public Sub Login_RefusesUnknownIDAndWrongPassword_AcceptsTheUserAndGreetsOnTheBirthday()
        AddUser("taro", "pw12").Close()
        Common.GetField("g_DBOpen").SetValue(Nothing, False)
        Assert.Contains("入力したログインIDがユーザ情報に登録されていません。", Login("jiro", "pw12"))
        Assert.Contains("パスワードが相違します。", Login("taro", "pw13"))
        ' Frm_UserSetting saved today as the birthday: the greeting shows before the main screen
        Dim sIni As String = Path.Combine(Application.StartupPath, Application.ProductName & ".ini")
        Dim bIni As Boolean = File.Exists(sIni)
        Dim seen As String = Login("taro", "pw12")
        If Not bIni AndAlso File.Exists(sIni) Then File.Delete(sIni)
        Assert.DoesNotContain("ﾛｸﾞｲﾝｴﾗｰ", seen)
        Assert.Matches("^Frm_Msg:[^\n]*\n(.*\n)*Frm_Main:", seen)
        Assert.Equal(1, CInt(Common.GetField("g_Insdkey").GetValue(Nothing)))
    End Sub
End Class
