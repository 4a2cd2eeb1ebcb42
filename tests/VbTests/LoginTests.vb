' Start-up settings, login and user management through Frm_Login's and Frm_UserSetting's own code,
' on a copy of the seed database. Run under Xvfb: the message boxes and dialogs the program shows are
' answered by a timer, as a user would, and what they said is returned.

Public Class LoginTests
    Inherits TestBase

    Private Shared Sub SetText(ByVal frm As Form, ByVal name As String, ByVal text As String)
        frm.Controls.Find(name, True)(0).Text = text
    End Sub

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

    ' Fills in a user and presses Frm_UserSetting's add button; returns what the dialogs said.
    Private Shared Function Add(ByVal frm As Form, ByVal id As String, ByVal pass As String) As List(Of String)
        SetText(frm, "Txt_UserID", id)
        SetText(frm, "Txt_Password", pass)
        SetText(frm, "Txt_PasswordAgain", pass)
        SetText(frm, "Txt_Name", "山田")
        Return Answering(Sub() Run(frm, "But_UserAdd_Click", frm, EventArgs.Empty))
    End Function

    ' Adds a user on a new Frm_UserSetting; returns the form, still open.
    Private Function AddUser(ByVal id As String, ByVal pass As String) As HealthCare.Frm_UserSetting
        Dim frm As New HealthCare.Frm_UserSetting
        frm.Show()
        Assert.Empty(Add(frm, id, pass))
        Return frm
    End Function

    <Fact>
    Public Sub UserSetting_AddsEditsAndDeletesAUser()
        Dim frm As HealthCare.Frm_UserSetting = AddUser("taro", "")
        Dim lsv As ListView = CType(frm.Controls.Find("LsV_User", True)(0), ListView)
        Assert.Equal("taro", lsv.Items(0).Text)
        ' A second user with the same ID is refused
        Assert.Contains("同一名称のログインID", Assert.Single(Answering(Sub() Run(frm, "But_UserAdd_Click", frm, EventArgs.Empty))))
        lsv.Items(0).Selected = True
        SetText(frm, "Txt_Name", "山田太郎")
        Assert.Empty(Answering(Sub() Run(frm, "But_UserEdit_Click", frm, EventArgs.Empty)))
        Assert.Equal("山田太郎", lsv.Items(0).SubItems(2).Text)
        lsv.Items(0).Selected = True
        Assert.Contains("削除してもよろしいですか", Assert.Single(Answering(Sub() Run(frm, "But_UserDel_Click", frm, EventArgs.Empty))))
        Assert.Equal(0, lsv.Items.Count)
        ' Editing a user's ID to another user's is refused as adding it is
        Assert.Empty(Add(frm, "jiro", "pwパス"))
        Assert.Empty(Add(frm, "saburo", ""))
        ' The stored password is read back whole, full-width characters too, as the login compares it
        Assert.Equal("pwパス", lsv.Items(0).SubItems(1).Text)
        lsv.Items(1).Selected = True
        SetText(frm, "Txt_UserID", "jiro")
        Assert.Contains("同一名称のログインID", Assert.Single(Answering(Sub() Run(frm, "But_UserEdit_Click", frm, EventArgs.Empty))))
        Assert.Equal({"jiro", "saburo"}, lsv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' A protected user whose password check is left unanswered, then Clear: a new user can be added
        lsv.SelectedItems.Clear()
        Assert.Contains("Frm_PasswordCheck", Assert.Single(Answering(Sub() lsv.Items(0).Selected = True)))
        Run(frm, "But_Clear_Click", frm, EventArgs.Empty)
        Assert.Empty(Add(frm, "shiro", ""))
        Assert.Equal(3, lsv.Items.Count)
        frm.Close()
    End Sub

    Private Shared Function Login(ByVal id As String, ByVal pass As String) As String
        Dim frm As New HealthCare.Frm_Login
        SetText(frm, "Cmb_UserID", id)
        SetText(frm, "Txt_Password", pass)
        Login = String.Join(vbLf, Answering(Sub() Run(frm, "Login"), DialogResult.Cancel)) & vbLf
        frm.Dispose()
    End Function

    <Fact>
    Public Sub Login_RefusesUnknownIDAndWrongPassword_AcceptsTheUserAndGreetsOnTheBirthday()
        AddUser("taro", "pw12").Close()
        SetG("g_DBOpen", False)
        Assert.Contains("入力したログインIDがユーザ情報に登録されていません。", Login("jiro", "pw12"))
        Assert.Contains("パスワードが相違します。", Login("taro", "pw13"))
        ' Frm_UserSetting saved today as the birthday: the greeting shows before the main screen
        Dim sIni As String = Path.Combine(Application.StartupPath, Application.ProductName & ".ini")
        Dim bIni As Boolean = File.Exists(sIni)
        Dim seen As String = Login("taro", "pw12")
        If Not bIni AndAlso File.Exists(sIni) Then File.Delete(sIni)
        Assert.DoesNotContain("ﾛｸﾞｲﾝｴﾗｰ", seen)
        Assert.Matches("^Frm_Msg:[^\n]*\n(.*\n)*Frm_Main:", seen)
        Assert.Equal(1, CInt(GetG("g_Insdkey")))
    End Sub
End Class
