' Mdl_Common helpers (src/Mdl_Common.vb) as the forms call them. The module is Friend: it is reached by reflection.
' Run with MONO_IOMAP=all, as the program is: its paths are joined with "\".
Public Class CommonTests
    Private Shared ReadOnly Common As Type = GetType(HealthCare.Frm_Login).Assembly.GetType("HealthCare.Mdl_Common", True)

    Private Shared Function Run(ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return Common.GetMethod(name).Invoke(Nothing, args)
    End Function

    <Fact>
    Public Sub GetAge_AddsAYearOnTheBirthday()
        Assert.Equal(43, CInt(Run("GetAge", #3/6/2024#, #3/7/1980#)))
        Assert.Equal(44, CInt(Run("GetAge", #3/7/2024#, #3/7/1980#)))
    End Sub

    <Fact>
    Public Sub SexName_And_SexIndex_AreInverse()
        Assert.Equal("男", CStr(Run("SexName", 0)))
        Assert.Equal("女", CStr(Run("SexName", 1)))
        Assert.Equal(1, CInt(Run("SexIndex", "女")))
        Assert.Equal(-1, CInt(Run("SexIndex", "")))
    End Sub

    <Fact>
    Public Sub SetUserName_Keisyou_AppendsTheHonorificByIndex()
        ' As Frm_Main.GetBirthDayList passes them: 氏名 and 敬称 field values
        Assert.Equal("山田さん", CStr(Run("SetUserName_Keisyou", "山田", 1)))
        Assert.Equal("太郎くん", CStr(Run("SetUserName_Keisyou", "太郎", 4)))
    End Sub

    <Fact>
    Public Sub DBBackup_CopiesTheDatabaseWhereTheLoginRecoveryLooks()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "hcr" & Guid.NewGuid().ToString("N"))
        Dim sPath As String = Path.Combine(sDir, "HealthCare.hcr")
        ' The folder Frm_Login's recovery code searches (Frm_Login.vb)
        Dim sBackUp As String = Path.GetDirectoryName(sPath) & "\BackUpDB"
        Directory.CreateDirectory(sDir)
        File.WriteAllText(sPath, "db")
        Common.GetField("g_mdbPath").SetValue(Nothing, sPath)
        Try
            Assert.True(CBool(Run("DBBackup", "_Start_")))
            Dim sFiles As String() = Directory.GetFiles(sBackUp)
            Assert.Single(sFiles)
            Assert.StartsWith("HealthCare_Start_", Path.GetFileName(sFiles(0)))
            Assert.Equal("db", File.ReadAllText(sFiles(0)))
        Finally
            Common.GetField("g_mdbPath").SetValue(Nothing, Nothing)
            Directory.Delete(sDir, True)
            If Directory.Exists(sBackUp) Then Directory.Delete(sBackUp, True)
        End Try
    End Sub
End Class
