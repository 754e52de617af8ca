' Holds the designer-declared controls of a Krypton form for searching Orte, along with the form's
' Dispose override and its private state. That state covers references to the application, the
' Orte, the map and a spatial filter object, plus a DataTable. Two cached settings each sit next
' to a Boolean flag. Integer constants number the ribbon groups and the context-menu entries. The
' controls combine a text query, a search-field and Ortstyp chooser, a spatial-query input with a
' buffer, a grouping grid and a GMap viewer with a list, arranged in three split containers.
Imports ComponentFactory.Krypton.Ribbon
Imports ComponentFactory.Krypton.Toolkit
Imports System.Drawing.Drawing2D
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports NORNERIO.Standard.KryptonEx

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSearchOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws, so the form's own handle and controls are still released.
        Try
            ' When disposing is False the call comes from finalization, so the managed components
            ' are not touched and only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses elsewhere in the partial class
    ''' attach to whatever control is currently assigned. Assigning a new instance moves those
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents lblQuery As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtQuery As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents lblSearchResults As ToolStripStatusLabel
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents lblSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonLabel
    ''' <summary>
    ''' The main, bottom and top splitters nest the grid, map and list panels, so resizing one pane
    ''' shifts the others.
    ''' </summary>
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents cboSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lblSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents ImageListShapeIcons As ImageList
    ''' <summary>
    ''' The field has the same name as its type, so inside this class an unqualified Gebiete_Details
    ''' refers to the field instance, not the type.
    ''' </summary>
    Friend WithEvents Gebiete_Details As Gebiete_Details
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkOnlyUserOrte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboOrtstyp As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lblOrtstyp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents SplitterBottom As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents optWerte As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents optBasisort As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optOrtszuordnung As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents SplitterTop As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents txtSpatialQuery As Standard.Controls.Eingabe
    Friend WithEvents cboBuffer As Standard.Controls.Eingabe
    ''' <summary>
    ''' The map control's type is qualified with BaseClasses, which separates it from the
    ''' GMap.NET.WindowsForms types imported above.
    ''' </summary>
    Friend WithEvents GMapViewer As BaseClasses.GMapViewer
    Friend WithEvents lstMapOrte As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents panGrid As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panMap As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panMapItems As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon
    Friend WithEvents Tab_Ortssuche As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab
    Friend WithEvents panMapItemsData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonSeparator1 As ComponentFactory.Krypton.Toolkit.KryptonSeparator

#Region "Private Member"

	Private Const cRegistryName As String = "UserControls.frmSearchOrte"

    Private _App As BaseClasses.clsApplication
    Private _Orte As BaseClasses.clsOrte
    Private _Map As clsMap
    Private _FilterOrt As BaseClasses.clsSpatialQuery_Orte   'Geometrie-objekt, welches das Filterpolygon/Polygone aus der NORNERIO.MultiBase beinhaltet

    ''' <summary>
    ''' The DataTable is created empty only when something assigns it. Until then it is Nothing, so
    ''' any code reading it must check for that first.
    ''' </summary>
    Private _Datatable As DataTable



    ''' <summary>
    ''' An unset enum field holds 0 and an unset Boolean holds False, so the cached value alone
    ''' cannot show whether it was ever filled. The paired Loaded flag records that.
    ''' </summary>
    Private _DisplayTypeCache As eDisplayType
    Private _DisplayTypeLoaded As Boolean

	''' <summary>
	''' The same pairing applies here: False in the cache is indistinguishable from never set unless
	''' the Loaded flag is checked.
	''' </summary>
	Private _IsShowZusatzfelderCache As Boolean
	Private _IsShowZusatzfelderLoaded As Boolean

	'Ribbon Group IDs
	Private Const cRibbon_Group_Ansicht As Integer = 1000
	''' <summary>
	''' The group IDs run from 1000 to 1003, one for each ribbon group.
	''' </summary>
	Private Const cRibbon_Group_Result As Integer = 1001
	Private Const cRibbon_Group_SpatialQuery As Integer = 1002
	Private Const cRibbon_Group_Zusatzfelder As Integer = 1003

	''' <summary>
	''' Menu IDs are grouped by tens: 200x view, 201x result, 202x spatial query, 203x
	''' additional-field views, 204x additional fields. For example, 2023 falls in the spatial-query
	''' range. Every value is distinct, so a single numeric comparison identifies the entry.
	''' </summary>
	Private Const cCMenu_Ansicht_Liste As Integer = 2001
	Private Const cCMenu_Ansicht_Karte As Integer = 2002
	Private Const cCMenu_Result_Spaltenauswahl As Integer = 2011
	Private Const cCMenu_Result_Refresh As Integer = 2012
	Private Const cCMenu_SpatialQuery_Edit As Integer = 2021
	Private Const cCMenu_SpatialQuery_AddWKT As Integer = 2022
	Private Const cCMenu_SpatialQuery_Clear As Integer = 2023
	Private Const cCMenu_SpatialQuery_SetMapRect As Integer = 2024
	''' <summary>
	''' Entries 2031 to 2035 are the five choices inside the additional-field view range.
	''' </summary>
	Private Const cCMenu_AnsichtZusatzfelder_Ortsdaten As Integer = 2031
	Private Const cCMenu_AnsichtZusatzfelder_GeographischeElemente As Integer = 2032
	Private Const cCMenu_AnsichtZusatzfelder_KorrekturElemente As Integer = 2033
	Private Const cCMenu_AnsichtZusatzfelder_Files As Integer = 2034
	Private Const cCMenu_AnsichtZusatzfelder_Map As Integer = 2035
	Private Const cCMenu_Zusatzfelder As Integer = 2041
	Private Const cCMenu_AnsichtZusatzfelder As Integer = 2042

	'Suchfelder ohne Wertefilter in Gebiete_Details.vb ausschließen
	' set aside: repeat of the ReadOnly NoFilterColumns (frmSearchOrte.Eigenschaften.vb) over _NoFilterColumns (frmSearchOrte.RefreshSpatialFilter.vb)
	' Private Property NoFilterColumns As List(Of String)

#End Region

End Class
