' Makes this project's settings available as My.Settings by returning the shared
' MySettings.Default; HideModuleName lets callers write My.Settings without naming this module.
Option Strict On
Option Explicit On

Namespace My

    ''' <summary>My.Settings of this part (the module the settings designer writes beside MySettings).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.NORNERIO.Standard.GIS.My.MySettings
            Get
                ' No settings object is created here; each call hands back MySettings.Default.
                Return Global.NORNERIO.Standard.GIS.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
