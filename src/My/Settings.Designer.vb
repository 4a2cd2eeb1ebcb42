Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property APPconfig_mdbPath() As String
            Get
                Return CType(Me("APPconfig_mdbPath"),String)
            End Get
            Set
                Me("APPconfig_mdbPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property APPconfig_LoginID() As String
            Get
                Return CType(Me("APPconfig_LoginID"),String)
            End Get
            Set
                Me("APPconfig_LoginID") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property APPconfig_StandardWeight() As Integer
            Get
                Return CType(Me("APPconfig_StandardWeight"),Integer)
            End Get
            Set
                Me("APPconfig_StandardWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>  _
        Public Property g_Config_Hantei_MCr() As Global.System.Drawing.Color
            Get
                Return CType(Me("g_Config_Hantei_MCr"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g_Config_Hantei_MCr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property g_Config_Hantei_MW() As Integer
            Get
                Return CType(Me("g_Config_Hantei_MW"),Integer)
            End Get
            Set
                Me("g_Config_Hantei_MW") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property g_Config_Hantei_M() As Integer
            Get
                Return CType(Me("g_Config_Hantei_M"),Integer)
            End Get
            Set
                Me("g_Config_Hantei_M") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DarkGreen")>  _
        Public Property g_Config_BodyFatPer_MCr() As Global.System.Drawing.Color
            Get
                Return CType(Me("g_Config_BodyFatPer_MCr"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g_Config_BodyFatPer_MCr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DarkGreen")>  _
        Public Property g_Config_BodyFatPer_PCr() As Global.System.Drawing.Color
            Get
                Return CType(Me("g_Config_BodyFatPer_PCr"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g_Config_BodyFatPer_PCr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>  _
        Public Property g_Config_Weight_MCr() As Global.System.Drawing.Color
            Get
                Return CType(Me("g_Config_Weight_MCr"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g_Config_Weight_MCr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>  _
        Public Property g_Config_Weight_PCr() As Global.System.Drawing.Color
            Get
                Return CType(Me("g_Config_Weight_PCr"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g_Config_Weight_PCr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("BlanchedAlmond")>  _
        Public Property g1_Config_BCr0() As Global.System.Drawing.Color
            Get
                Return CType(Me("g1_Config_BCr0"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g1_Config_BCr0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("SandyBrown")>  _
        Public Property g1_Config_BCr1() As Global.System.Drawing.Color
            Get
                Return CType(Me("g1_Config_BCr1"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g1_Config_BCr1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("LightSkyBlue")>  _
        Public Property g2_Config_BCr1() As Global.System.Drawing.Color
            Get
                Return CType(Me("g2_Config_BCr1"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g2_Config_BCr1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property g_Config_BodyFatPer_M() As Integer
            Get
                Return CType(Me("g_Config_BodyFatPer_M"),Integer)
            End Get
            Set
                Me("g_Config_BodyFatPer_M") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property g_Config_BodyFatPer_MW() As Integer
            Get
                Return CType(Me("g_Config_BodyFatPer_MW"),Integer)
            End Get
            Set
                Me("g_Config_BodyFatPer_MW") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property g_Config_BodyFatPer_P() As Integer
            Get
                Return CType(Me("g_Config_BodyFatPer_P"),Integer)
            End Get
            Set
                Me("g_Config_BodyFatPer_P") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property g_Config_BodyFatPer_PW() As Integer
            Get
                Return CType(Me("g_Config_BodyFatPer_PW"),Integer)
            End Get
            Set
                Me("g_Config_BodyFatPer_PW") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property g_Config_Weight_M() As Integer
            Get
                Return CType(Me("g_Config_Weight_M"),Integer)
            End Get
            Set
                Me("g_Config_Weight_M") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property g_Config_Weight_MW() As Integer
            Get
                Return CType(Me("g_Config_Weight_MW"),Integer)
            End Get
            Set
                Me("g_Config_Weight_MW") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property g_Config_Weight_P() As Integer
            Get
                Return CType(Me("g_Config_Weight_P"),Integer)
            End Get
            Set
                Me("g_Config_Weight_P") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property g_Config_Weight_PW() As Integer
            Get
                Return CType(Me("g_Config_Weight_PW"),Integer)
            End Get
            Set
                Me("g_Config_Weight_PW") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property g1_Config_Set() As Integer
            Get
                Return CType(Me("g1_Config_Set"),Integer)
            End Get
            Set
                Me("g1_Config_Set") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property g2_Config_BCr0() As Global.System.Drawing.Color
            Get
                Return CType(Me("g2_Config_BCr0"),Global.System.Drawing.Color)
            End Get
            Set
                Me("g2_Config_BCr0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property g2_Config_Set() As Integer
            Get
                Return CType(Me("g2_Config_Set"),Integer)
            End Get
            Set
                Me("g2_Config_Set") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00.0")>  _
        Public Property APPconfig_Weight() As String
            Get
                Return CType(Me("APPconfig_Weight"),String)
            End Get
            Set
                Me("APPconfig_Weight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property g1_BodyFatWeight() As Boolean
            Get
                Return CType(Me("g1_BodyFatWeight"),Boolean)
            End Get
            Set
                Me("g1_BodyFatWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property g2_BodyFatWeight() As Boolean
            Get
                Return CType(Me("g2_BodyFatWeight"),Boolean)
            End Get
            Set
                Me("g2_BodyFatWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property V102_UpDate() As Boolean
            Get
                Return CType(Me("V102_UpDate"),Boolean)
            End Get
            Set
                Me("V102_UpDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2000-01-01")>  _
        Public Property g_MsgDate() As Date
            Get
                Return CType(Me("g_MsgDate"),Date)
            End Get
            Set
                Me("g_MsgDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property g_MsgID() As Integer
            Get
                Return CType(Me("g_MsgID"),Integer)
            End Get
            Set
                Me("g_MsgID") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property g_MsgUserID() As Integer
            Get
                Return CType(Me("g_MsgUserID"),Integer)
            End Get
            Set
                Me("g_MsgUserID") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
