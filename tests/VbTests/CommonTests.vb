' Mdl_Common helpers (src/Mdl_Common.vb) as the forms call them. The module is Friend: it is reached by reflection.
' Run with MONO_IOMAP=all, as the program is: its paths are joined with "\".
Public Class CommonTests
    Inherits TestBase

    Private Shared Function Mdl(ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return Run("Mdl_Common", name, args)
    End Function

    <Fact>
    Public Sub GetAge_AddsAYearOnTheBirthday()
        Assert.Equal(43, CInt(Mdl("GetAge", #3/6/2024#, #3/7/1980#)))
        Assert.Equal(44, CInt(Mdl("GetAge", #3/7/2024#, #3/7/1980#)))
    End Sub

    <Fact>
    Public Sub SexName_And_SexIndex_AreInverse()
        Assert.Equal("男", CStr(Mdl("SexName", 0)))
        Assert.Equal("女", CStr(Mdl("SexName", 1)))
        Assert.Equal(1, CInt(Mdl("SexIndex", "女")))
        Assert.Equal(-1, CInt(Mdl("SexIndex", "")))
    End Sub

    <Fact>
    Public Sub SetUserName_Keisyou_AppendsTheHonorificByIndex()
        ' As Frm_Main.GetBirthDayList passes them: 氏名 and 敬称 field values
        Assert.Equal("山田さん", CStr(Mdl("SetUserName_Keisyou", "山田", 1)))
        Assert.Equal("太郎くん", CStr(Mdl("SetUserName_Keisyou", "太郎", 4)))
    End Sub

    <Fact>
    Public Sub DBBackup_CopiesTheDatabaseWhereTheLoginRecoveryLooks()
        ' The folder Frm_Login's recovery code searches (Frm_Login.vb), beside the database g_mdbPath names
        Assert.True(CBool(Mdl("DBBackup", "_Start_")))
        Dim sFiles As String() = Directory.GetFiles(m_Dir & "\BackUpDB")
        Assert.Single(sFiles)
        Assert.StartsWith("HealthCare_Start_", Path.GetFileName(sFiles(0)))
        Assert.Equal(File.ReadAllBytes(m_Path), File.ReadAllBytes(sFiles(0)))
    End Sub
End Class
