Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>Address of the Batlas bat atlas interface (clsREST_Batlas); here the local stand-in (stubs/BatlasService); clsREST_Batlas appends "token" and "v0/bulk/".</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8097/batlas/api/")>
        Public ReadOnly Property BatlasURL() As String
            Get
                Return CType(Me("BatlasURL"), String)
            End Get
        End Property
    End Class
End Namespace
