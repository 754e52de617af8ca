' Declares the completion-callback signature for the asynchronous AddServiceLog_Ex web call, which
' carries no typed result value.
Option Strict On
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.Web.Services

Namespace MBCS_Cloud_Web

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub AddServiceLog_ExCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

End Namespace
