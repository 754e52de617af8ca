Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>Address of the naturgucker.de mobile interface (clsREST_Naturgucker); here the local stand-in (stubs/NaturguckerService).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8092/mobil/")>
        Public ReadOnly Property NaturguckerURL() As String
            Get
                Return CType(Me("NaturguckerURL"), String)
            End Get
        End Property
        ''' <summary>Address of the Werbeo portal interface (clsREST_Werbeo); here the local stand-in (stubs/WerbeoService); clsREST_Werbeo appends "/...".</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8093/werbeo/api/v1")>
        Public ReadOnly Property WerbeoURL() As String
            Get
                Return CType(Me("WerbeoURL"), String)
            End Get
        End Property
        ''' <summary>Address of the insect portals' interface (clsREST_InSax); here the local stand-in (stubs/InsectPortalsService).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8094/insax/v2/")>
        Public ReadOnly Property InSaxURL() As String
            Get
                Return CType(Me("InSaxURL"), String)
            End Get
        End Property
        ''' <summary>Address of the Coleoweb interface (clsREST_Coleoweb); here the local stand-in (stubs/InsectPortalsService).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8094/coleoweb/")>
        Public ReadOnly Property ColeowebURL() As String
            Get
                Return CType(Me("ColeowebURL"), String)
            End Get
        End Property
    End Class
End Namespace
