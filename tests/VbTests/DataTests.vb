' Data layer (stubs/ADODB over SQLite) through the program's own code and SQL, on a copy of the
' seed database HealthCare.hbk.
Public Class DataTests
    Inherits TestBase

    ' A user added as Frm_UserSetting.But_UserAdd_Click does, read as Frm_Login.Login does.
    Private Sub AddUser(ByVal key As Integer, ByVal loginID As String, ByVal birthday As Date)
        Dim rs As New ADODB.Recordset
        rs.Open("ユーザ情報", m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields("Insdkey").Value = key
        rs.Fields("ログインID").Value = loginID
        rs.Fields("生年月日").Value = birthday
        rs.Fields("性別").Value = 1
        rs.Fields("体重表示").Value = True
        rs.Update()
        rs.Close()
    End Sub

    ' A history row saved as Frm_Main.SaveRirekiTable does.
    Private Sub SaveWeight(ByVal key As Integer, ByVal day As Date, ByVal weight As Double)
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM 履歴テーブル WHERE Insdkey = " & key & " AND 年 = " & Format(day, "yyyy") & " AND 月 = " & Format(day, "MM") & " AND 日 = " & Format(day, "dd"), m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("Insdkey").Value = key
            rs.Fields("測定日").Value = day
            rs.Fields("年").Value = Format(day, "yyyy")
            rs.Fields("月").Value = Format(day, "MM")
            rs.Fields("日").Value = Format(day, "dd")
            rs.Fields("年月").Value = Format(day, "yyyy/MM")
        End If
        rs.Fields("体重").Value = weight
        rs.Update()
        rs.Close()
    End Sub

    ' The login screen shows the last user's latest weight, or ？ while that user hides it.
    <Fact>
    Public Sub LoginScreenShowsTheLastUsersLatestWeight()
        AddUser(1, "taro", #5/3/1980#)
        SaveWeight(1, #3/5/2024#, 70.4)
        SaveWeight(1, #3/1/2024#, 71.2)
        Dim settings As Object = App.GetType("My.MySettings", True).GetProperty("Default", All).GetValue(Nothing)
        settings.APPconfig_LoginID = "taro"
        Dim frm As New HealthCare.Frm_Login
        Assert.Equal("？", Run(frm, "SetUserList"))
        m_Cn.Execute("UPDATE ユーザ情報 SET 体重表示 = FALSE")
        Assert.Equal("70.4", Run(frm, "SetUserList"))
        frm.Dispose()
        settings.APPconfig_LoginID = ""
    End Sub

    <Fact>
    Public Sub RecordsetAddNewUpdateAndReadBack()
        AddUser(2, "O""Neil", New Date(1980, 5, 3))
        Dim sql As String = "SELECT * FROM ユーザ情報 WHERE ログインID =""" & Replace("o""neil", """", """""") & """"
        Dim rs As ADODB.Recordset = New ADODB.RecordsetClass
        rs.Open(sql, m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Assert.Equal(2, rs("Insdkey").Value)
        Assert.Equal(New Date(1980, 5, 3), rs.Fields("生年月日").Value)
        Assert.IsType(Of DBNull)(rs.Fields("氏名").Value)
        Assert.Equal(0, rs.Fields("目標達成").Value)
        Assert.Equal(True, rs.Fields("体重表示").Value)
        rs.Fields("目標達成").Value = 1
        rs.Update()
        rs.Close()
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ユーザ情報 WHERE 目標達成 = 1 AND 体重表示 = TRUE")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ユーザ情報")))
    End Sub

    <Fact>
    Public Sub DateLiteralsSelectAndDelete()
        Dim start As Date = New Date(2024, 3, 1)
        For i As Integer = 0 To 3
            SaveWeight(2, start.AddDays(i), 60 + i)
        Next
        SaveWeight(2, start.AddDays(3), 70)
        ' As Frm_Main.GetSeiseki counts and But_Delete_Click deletes, with the dates in the current culture's text.
        Assert.Equal(3, CInt(Scalar("SELECT COUNT(*) FROM 履歴テーブル WHERE Insdkey = " & 2 & " AND 測定日 >= #" & start.AddDays(1) & "#")))
        m_Cn.Execute("DELETE FROM 履歴テーブル WHERE Insdkey = " & 2 & " AND 測定日 = #" & CStr(start.AddDays(2)) & "#")
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM 履歴テーブル WHERE Insdkey = 2 ORDER BY 測定日", m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        rs.MoveLast()
        Assert.Equal(start.AddDays(3), rs.Fields("測定日").Value)
        Assert.Equal(70.0, rs.Fields("体重").Value)
        rs.Close()
        Assert.Equal(3, CInt(Scalar("SELECT COUNT(*) FROM 履歴テーブル")))
    End Sub

    <Fact>
    Public Sub FldChkAddsTheV102AndV200ColumnsAndFrm_UpDateFillsThem()
        ' An old database: the seed without the columns that the upgrade adds.
        Dim added As String() = {"目標設定", "現状維持", "現状体重", "目標体脂肪率", "一言日付", "一言ID", "期間設定", "期間日付", "期間開始日付", "途中経過報告日付", "開始値"}
        m_Cn.Execute("ALTER TABLE 履歴テーブル DROP COLUMN 体脂肪量")
        For Each col As String In added
            m_Cn.Execute("ALTER TABLE 基本情報 DROP COLUMN " & col)
        Next
        m_Cn.Execute("ALTER TABLE ユーザ情報 DROP COLUMN 体重表示")
        m_Cn.Execute("ALTER TABLE ユーザ情報 DROP COLUMN メッセージ")
        ' A null target weight and a null body-fat ratio, as an old database can hold.
        m_Cn.Execute("INSERT INTO 基本情報 (Insdkey, 身長, 目標体重) VALUES (1, 170, NULL)")
        SaveWeight(1, Today, 65)
        m_Cn.Execute("UPDATE 履歴テーブル SET 体脂肪率 = NULL")

        SetG("g_bV102", False) : SetG("g_bV200", False) : SetG("g_DBOpen", False)
        ' Built without its constructor, so that Me.Visible = True after the update does not start the login screen.
        Dim login As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(HealthCare.Frm_Login))
        Dim seen As List(Of String) = Answering(Sub() Run(login, "FldChk", m_Path))
        Assert.StartsWith("Frm_UpDate:", seen(0))
        Assert.Contains(":更新完了:正常に更新できました。", seen(1))
        ' Frm_UpDate: no target weight gives goal kind 3; the start value is the last weight.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM 基本情報 WHERE 目標設定 = 3 AND 開始値 = 65")))

        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM 履歴テーブル WHERE 体脂肪量 = 0")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM 基本情報 WHERE 一言日付 = #2000/01/01# AND 期間設定 = 3 AND 期間日付 = #" & DateAdd(DateInterval.Year, 1, Today) & "#")))
        Dim rs As New ADODB.Recordset
        rs.Open("基本情報", m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields("Insdkey").Value = 2
        rs.Update()
        Assert.Equal(0, rs.Fields("目標設定").Value)
        Assert.Equal(0.0, rs.Fields("開始値").Value)
        Assert.IsType(Of DBNull)(rs.Fields("期間日付").Value)
        rs.Close()
        ' A column that cannot be added (one left by a half-done upgrade) is reported, not passed over.
        m_Cn.Execute("ALTER TABLE 基本情報 DROP COLUMN 目標体脂肪率")
        SetG("g_bV200", False)
        seen = Answering(Sub() Run(login, "FldChk", m_Path))
        Assert.Contains(":更新ｴﾗｰ:アップデート中にエラーが発生しました。", Assert.Single(seen))
    End Sub

    <Fact>
    Public Sub CompactMdbKeepsTheRows()
        AddUser(2, "taro", New Date(1980, 5, 3))
        SaveWeight(2, Today, 65.5)
        m_Cn.Close()
        Assert.Equal(0, Run("Module_MicrosoftAccess", "Compact_mdb", m_Path))
        Assert.Equal({"HealthCare.hcr"}, Directory.GetFiles(m_Dir).Select(Function(f) Path.GetFileName(f)))
        Connect()
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ユーザ情報 WHERE ログインID = ""taro""")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM 履歴テーブル WHERE 体重 = 65.5")))
        ' A damaged file that cannot be compacted is put back at its path
        Dim bad As String = Path.Combine(m_Dir, "Bad.hcr")
        File.WriteAllText(bad, "not a database")
        Assert.Equal(1, Run("Module_MicrosoftAccess", "Compact_mdb", bad))
        Assert.Equal("not a database", File.ReadAllText(bad))
    End Sub
End Class
