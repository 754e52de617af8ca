' Partial form class whose shown code frees the designer's component container on disposal, then
' hands disposal to the base form, and holds private per-instance state fields.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Projections
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports DotSpatial.Topology
Imports Syncfusion.Grid.Grouping
Imports Syncfusion.Grouping
Imports Syncfusion.Runtime.Serialization
Imports NORNERIO.Standard.Components.Trees.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiExportShape
    Inherits KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base disposal run even if disposing the component container
        ' throws.
        Try
            ' Components are freed only on an explicit dispose, where disposing is True, and only
            ' when the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
        Finally
            ' This runs on every path so the inherited form always finishes its own cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

    Private Const cRegistryName As String = "Assistents.frmAssiShapeExport"
    Private _App As clsApplication
    Private _Fields As clsShapeFieldList
    Private _ExportAssi As eExportAssiType
    Private _ValidJahrStart As Integer
    Private _ValidJahrEnd As Integer
    Private _IsLoading As Boolean
    Private _AppendDatabase As Boolean

End Class
