Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>Address of the ornitho.de observation interface (clsREST_Ornitho); here the local stand-in (stubs/OrnithoService); clsREST_Ornitho appends "login" and "observations".</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8095/ornitho/api/")>
        Public ReadOnly Property OrnithoURL() As String
            Get
                Return CType(Me("OrnithoURL"), String)
            End Get
        End Property
    End Class
End Namespace
