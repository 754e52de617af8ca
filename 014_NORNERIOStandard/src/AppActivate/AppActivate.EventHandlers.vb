Imports System.Xml.Serialization
Imports System.Web.Services.Protocols
Imports System.Web.Services
Imports System

Namespace AppActivate

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub CallAppActivateCompletedEventHandler(ByVal sender As Object, ByVal e As CallAppActivateCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub AppActivateExCompletedEventHandler(ByVal sender As Object, ByVal e As AppActivateExCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub GetLicenseDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseDataCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub ImportLicenseDataCompletedEventHandler(ByVal sender As Object, ByVal e As ImportLicenseDataCompletedEventArgs)

End Namespace
