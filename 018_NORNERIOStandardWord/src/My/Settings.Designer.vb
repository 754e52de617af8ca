Option Strict On
Option Explicit On

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.NORNERIO.Standard.Word.My.MySettings
            Get
                Return Global.NORNERIO.Standard.Word.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
