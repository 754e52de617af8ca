Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>Address of the Artenfinder interface (clsREST_Artenfinder: login, sightings, reviews, users, species); here the local stand-in (stubs/ArtenfinderService).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8096/artenfinder/api/v2/")>
        Public ReadOnly Property ArtenfinderURL() As String
            Get
                Return CType(Me("ArtenfinderURL"), String)
            End Get
        End Property
    End Class
End Namespace
