Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' Access to the part's settings as My.Settings (the generated MySettings class lives in MySettings.Designer.vb).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.NORNERIO.Standard.PDF.My.MySettings
            Get
                Return Global.NORNERIO.Standard.PDF.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
