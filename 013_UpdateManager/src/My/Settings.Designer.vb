Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Address of the update web service (Updates_V4.asmx); here the stand-in on this machine.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/Updates_V4.asmx")>
        Public ReadOnly Property _melrevik_Update_Manager_de_3_4_u_service_SWUpdate() As String
            Get
                Return CType(Me("_melrevik_Update_Manager_de_3_4_u_service_SWUpdate"), String)
            End Get
        End Property

        ''' <summary>Host pinged to see whether the network is reachable.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("localhost")>
        Public ReadOnly Property WebCheckHost() As String
            Get
                Return CType(Me("WebCheckHost"), String)
            End Get
        End Property

        ''' <summary>Page asked when the ping gets no answer, to see whether the network is reachable.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/")>
        Public ReadOnly Property WebCheckUrl() As String
            Get
                Return CType(Me("WebCheckUrl"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.UpdateManager.My.MySettings
            Get
                Return Global.UpdateManager.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
