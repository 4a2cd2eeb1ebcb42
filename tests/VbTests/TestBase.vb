' Shared by the test classes: a copy of the seed database HealthCare.hbk opened through the program's
' own OpenDB, reflection on the program's Friend modules and Private members, and a timer that answers
' the dialogs the program opens, as a user would, and records what they showed.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public MustInherit Class TestBase
    Implements IDisposable

    Protected Shared ReadOnly App As Assembly = GetType(HealthCare.Frm_Login).Assembly
    Protected Shared ReadOnly Common As Type = App.GetType("HealthCare.Mdl_Common", True)
    Protected Const All As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Protected ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "hcr" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly m_Path As String = Path.Combine(m_Dir, "HealthCare.hcr")
    Protected m_Cn As ADODB.Connection
    ' A test still running after two minutes (a hang that no dialog answer ends) stops the run, so CI fails
    ' instead of waiting. A plain background thread: a Threading.Timer's thread can hang the runner's unload.
    Private Shared s_Start As Date = Date.MaxValue
    Private Shared ReadOnly s_Guard As Threading.Thread = StartGuard()

    Private Shared Function StartGuard() As Threading.Thread
        StartGuard = New Threading.Thread(Sub()
                                              Do Until (Now - s_Start).TotalSeconds > 120
                                                  Threading.Thread.Sleep(1000)
                                              Loop
                                              Console.Error.WriteLine("A test hung for two minutes; the run is stopped.")
                                              Diagnostics.Process.GetCurrentProcess().Kill()
                                          End Sub) With {.IsBackground = True}
        StartGuard.Start()
    End Function

    Public Sub New()
        s_Start = Now
        Directory.CreateDirectory(m_Dir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HealthCare.hbk"), m_Path)
        SetG("g_mdbPath", m_Path)
        Connect()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        s_Start = Date.MaxValue
        On Error Resume Next
        If GetG("g_AppDB") IsNot m_Cn AndAlso CBool(GetG("g_DBOpen")) Then GetG("g_AppDB").Close()
        SetG("g_DBOpen", False)
        m_Cn.Close()
        Directory.Delete(m_Dir, True)
    End Sub

    ' As Frm_Login.DataBaseOpen does, with the Windows path the program builds.
    Protected Sub Connect()
        m_Cn = New ADODB.ConnectionClass
        Assert.True(CBool(Run("Module_MicrosoftAccess", "OpenDB", m_Cn, m_Path.Replace("/", "\"))))
        SetG("g_AppDB", m_Cn) : SetG("g_DBOpen", True)
    End Sub

    Protected Shared Sub SetG(ByVal name As String, ByVal value As Object)
        Common.GetField(name).SetValue(Nothing, value)
    End Sub

    Protected Shared Function GetG(ByVal name As String) As Object
        Return Common.GetField(name).GetValue(Nothing)
    End Function

    ' Calls a method of target, or of the program's module whose name target is.
    Protected Shared Function Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        If TypeOf target Is String Then Return App.GetType("HealthCare." & CStr(target), True).GetMethod(name, All).Invoke(Nothing, args)
        Return target.GetType().GetMethod(name, All).Invoke(target, args)
    End Function

    ' A control (property) or field of target.
    Protected Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = target.GetType().GetProperty(name, All)
        Return If(p IsNot Nothing, p.GetValue(target), target.GetType().GetField(name, All).GetValue(target))
    End Function

    Protected Function Scalar(ByVal sql As String) As Object
        Dim rs As New ADODB.Recordset
        rs.Open(sql, m_Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        Scalar = rs.Fields(0).Value
        rs.Close()
    End Function

    ' Runs act while a timer answers each modal form and message box it opens (a file dialog gets
    ' fileName and its accept button) on the tick after it shows; returns one "name:title:texts" line
    ' per dialog. A dialog still open after 30 s, or one the timer fails on, is closed and the test fails.
    Protected Shared Function Answering(ByVal act As Action, Optional ByVal answer As DialogResult = DialogResult.Yes, Optional ByVal fileName As String = Nothing) As List(Of String)
        Dim seen As New List(Of String), errors As New List(Of String), met As New HashSet(Of Form)
        Dim start As Date = Now
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                    If Not f.Modal OrElse Not f.Visible Then Continue For
                                    Try
                                        If (Now - start).TotalSeconds > 30 Then Throw New TimeoutException(f.Name & " still open")
                                        ' Recorded when first seen and activated, which with no window manager is done here as one
                                        ' would; answered on a later tick unless its Activated handler closed it (Frm_UpDate).
                                        If met.Add(f) Then
                                            Dim texts = f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f))) _
                                                .Concat(f.Controls.OfType(Of Label)().Select(Function(l) l.Text))
                                            seen.Add(f.Name & ":" & f.Text & ":" & String.Join("|", texts))
                                            If f.GetType().Assembly Is App Then f.BeginInvoke(New MethodInvoker(Sub() GetType(Form).GetMethod("OnActivated", All).Invoke(f, {EventArgs.Empty})))
                                            Continue For
                                        End If
                                        ' A file dialog: its one editable box is the file name.
                                        Dim name As ComboBox = f.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                        If fileName IsNot Nothing AndAlso name IsNot Nothing AndAlso f.AcceptButton IsNot Nothing Then
                                            name.Text = fileName
                                            f.BeginInvoke(New MethodInvoker(AddressOf f.AcceptButton.PerformClick))
                                        Else
                                            f.DialogResult = answer
                                        End If
                                    Catch ex As Exception
                                        errors.Add(ex.Message)
                                        f.Dispose()
                                    End Try
                                Next
                            End Sub
        tm.Start()
        Try
            act()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
        Assert.Empty(errors)
        Return seen
    End Function
End Class
