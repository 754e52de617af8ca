Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.NORNERIO.Standard.DesktopGIS.My.MySettings
            Get
                Return Global.NORNERIO.Standard.DesktopGIS.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
