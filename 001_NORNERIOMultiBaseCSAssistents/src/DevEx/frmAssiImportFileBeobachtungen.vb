' Declares the controls of a wizard form that has a reference-mapping layout and a properties page
' with a single import option checkbox, along with the form's private working state. That state
' holds imported vector features, target-field settings, an art search form and lookup, a
' value-mapping popup menu and its data table. Dispose releases the designer's component container
' before the base form.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiImportFileBeobachtungen
    Inherits frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' The root group, mapping group and mapping items are laid out inside this control.
    ''' </summary>
    Friend WithEvents lcReferenceMapping As LayoutControl

    Friend WithEvents rootReferenceMapping As LayoutControlGroup
    Friend WithEvents grp_ReferenceMapping As LayoutControlGroup
    Friend WithEvents itemValueMapping As LayoutControlItem
    Friend WithEvents itemValueMappingGrid As LayoutControlItem

    Friend WithEvents Page_Properties As WizardPage
    Friend WithEvents lcProperties As LayoutControl
    Friend WithEvents chkEscapeOptimizeBeobachterNames As CheckEdit


    Friend WithEvents rootProperties As LayoutControlGroup
    Friend WithEvents grpImportoptionen As LayoutControlGroup
    Friend WithEvents itemEscapeOptimize As LayoutControlItem
    Friend WithEvents leerProperties As EmptySpaceItem

#Region "Globale Variablen"

    'Eingabedaten
    Private _Import_Features As List(Of Vektorobjekt)      'Eingabedaten aus Vektordaten
    Private _ImportTargetFields As clsImportTargetFields

    'Kontextmenü
    Private _SearchArt As UserControls.DevEx.frmSearchArt
    Private _ArtLookup As clsArtStringLookup

    Private _ContextMenu_ValueMapping As DXPopupMenu


    ''' <summary>
    ''' Table behind the value-mapping grid item.
    ''' </summary>
    Private _DataTable_ValueMapping As DataTable

#End Region

#Region "Property"

#End Region

    'Form überschreibt den Löschvorgang der Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The designer container can be Nothing, so the check avoids a null dereference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally block makes base disposal run even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
