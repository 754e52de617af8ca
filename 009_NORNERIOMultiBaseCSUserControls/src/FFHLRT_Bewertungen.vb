' A Windows Forms user control that declares its child controls: Krypton panels, split containers,
' headers and header buttons, two data grids, a property grid, an info bar and a map viewer. It
' also holds the state the control works with, namely an application object, an item collection
' and two place objects, plus four context menus and a message form. Every control, menu and form
' field is declared WithEvents, so handler methods can bind to its events with Handles clauses.
' Four public events pass actions out to the host, and integer constants give each context-menu
' action its own number.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Helpers
Imports NORNERIO.MultiBaseCS.RessourcenFiles
Imports System.Collections.Generic
Imports GMap.NET
Imports System

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class always releases its own resources, even if
        ' disposing the components container throws.
        Try
            ' When disposing is False the call comes from finalization, so only the base cleanup
            ' runs and the managed container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panBewertungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panItems As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' ButtonSpecAny entries are buttons placed inside a Krypton header, so their clicks arrive as
    ''' events on these fields rather than on separate Button controls.
    ''' </summary>
    Friend WithEvents cmdReload As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSave As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents panOrtsdaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panKarte As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents panOrtsInfos As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderOrtsInfos As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdShowMap As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdEdit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SplitterGrid As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents HeaderGesamtbewertung As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAggregationBundesland As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents SplitterOrt As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    ''' <summary>
    ''' Two separate grids: this one for the single assessments, the next for the overall
    ''' assessment, each hosted in one pane of SplitterGrid.
    ''' </summary>
    Friend WithEvents DataGrid_Bewertungen As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents DataGrid_Gesamtbewertung As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents InfoBar As Standard.Controls.InfoBar
    Friend WithEvents PropertyGridEx As Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents cmdCopy As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdGesamtbewertungen As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdParameterInfos As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowPDF As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdOtherData As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdZusatzinfos As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdHasErrorsOrt As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    ''' <summary>
    ''' Map viewer from the shared base classes, shown under HeaderMap inside panKarte.
    ''' </summary>
    Friend WithEvents GMapViewer As BaseClasses.GMapViewer
    Friend WithEvents HeaderMap As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdHasErrorsBewertungen As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdEmptyData As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

    ''' <summary>
    ''' Plain fields without WithEvents, so events these objects raise cannot be handled through
    ''' Handles clauses.
    ''' </summary>
    Private _App As clsApplication
    Private _FFHKBSLRTItems As clsFFHKBSLRTItems
    ''' <summary>
    ''' Two independent references of the same type, and either one can be Nothing until it is
    ''' assigned.
    ''' </summary>
    Private _Ort_UG As clsOrt
    Private _Ort_TF As clsOrt

#Region "Menus"

    ''' <summary>
    ''' One context menu per target area: map, edit, assessment list and overall-assessment list.
    ''' </summary>
    Private WithEvents _ContextMenu_Map As ContextMenuStrip
    Private WithEvents _ContextMenu_Edit As ContextMenuStrip
    Private WithEvents _ContextMenu_List As ContextMenuStrip
    Private WithEvents _ContextMenu_List_Gesamtbewertung As ContextMenuStrip
#End Region

    Dim WithEvents _FormInfo As Standard.Components.Forms.frmShowMsg

    ''' <summary>
    ''' Delegate types are declared elsewhere, so subscribers must match those signatures exactly.
    ''' </summary>
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event BewertungenLoaded As BewertungenLoadedEventHandler
    Public Event ShowGroup As ShowGroupEventHandler

    ''' <summary>
    ''' The leading digit groups the numbers by menu, 1 for map, 2 for edit and 4 for list entries.
    ''' Every value is distinct, so a single number identifies one action.
    ''' </summary>
    Private Const cCMenu_Map_UG As Integer = 100001
    Private Const cCMenu_Map_TG As Integer = 100002
    Private Const cCMenu_Edit_UG As Integer = 200001
    Private Const cCMenu_Edit_TG As Integer = 200002
    Private Const cCMenu_List_Edit_Bemerkung As Integer = 400001
    Private Const cCMenu_List_Show_ParameterInfos As Integer = 400002
    Private Const cCMenu_List_Delete_Bewertung As Integer = 400003
    Private Const cCMenu_List_Edit_Arten As Integer = 400004
    Private Const cCMenu_List_Edit_Gutachterlich_Begruendung As Integer = 400005
    ''' <summary>
    ''' This belongs to the overall-assessment list menu but shares the 400xxx range, which stays
    ''' unambiguous because its suffix 6 is not reused.
    ''' </summary>
    Private Const cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung As Integer = 400006
    Private Const cCMenu_List_Edit_Group As Integer = 400007
    Private Const cCMenu_List_Show_Logs As Integer = 400008
    ''' <summary>
    ''' Any new list action needs the next unused number, 400010, to keep the values unique.
    ''' </summary>
    Private Const cCMenu_List_Show_ParameterBewertungsInfo As Integer = 400009

End Class
