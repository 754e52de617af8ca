' Designer-side part of a Krypton-styled form class that holds the designer's component container
' and the form's state fields (application, user GUID, user object, loaded flag), and frees the
' components on disposal before the base form disposes itself.
Imports System.Windows.Forms
Imports NORNERIO.Standard.Base
Imports NORNERIO.Standard.Controls
imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.Standard.Base.General

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditUser
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ' Controls. Eventuell als pointer übergeben
    Private _App As clsApplication

    'Daten
    Private _GUID_User As String
    Private _User As clsUser
    Private _IsLoaded As Boolean

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on explicit disposal; the container is Nothing when the
            ' designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally ensures the base form is disposed even if freeing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
