Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports System.Web.Services
Imports System

Namespace CheckBuild

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub GetNightlyBuildVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetNightlyBuildVersionCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub SetNightlyBuildVersionCompletedEventHandler(ByVal sender As Object, ByVal e As SetNightlyBuildVersionCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub BeginBuildCompletedEventHandler(ByVal sender As Object, ByVal e As BeginBuildCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub CommitBuildCompletedEventHandler(ByVal sender As Object, ByVal e As CommitBuildCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub GetChangeLogItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetChangeLogItemsCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
Public Delegate Sub SendToMattermostCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

End Namespace
