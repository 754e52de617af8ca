Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>Address of the sign-in server (OpenID Connect) that the cloud and account licence sign in at.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8091/auth/realms/multibasecs/protocol/openid-connect/")>
        Public ReadOnly Property AuthServerURL() As String
            Get
                Return CType(Me("AuthServerURL"), String)
            End Get
        End Property
        ''' <summary>Address the cloud service checks for a web connection before its requests (the cloud stand-in on this machine).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8091/MBCS_Cloud.asmx")>
        Public ReadOnly Property WebConnectionCheckURL() As String
            Get
                Return CType(Me("WebConnectionCheckURL"), String)
            End Get
        End Property
    End Class
End Namespace
