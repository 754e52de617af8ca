' Declares the designer-generated half of a DevExpress user control built on ctlBase: its layout
' groups, input fields, grid and details control, its private state, and its public events.
' Dispose releases the designer's component container before handing off to the base control. The
' rest of the class is constants: a module number, a registry key, toolbar button keys, and
' integer menu command ids. The ids sit in three numeric blocks (1000xx, 2000xx, 4000xx), one per
' menu group, so no id appears twice across the menus.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.BaseClasses.AKBaseException
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.Data.SqlClient
Imports Microsoft.VisualBasic.CompilerServices
Imports NORNERIO.Standard.DevEx

Namespace BatBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlBatBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws.
        Try
            ' Components are only released on an explicit Dispose call (disposing True), not from
            ' the finalizer, and only if the designer actually created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on every path, so the base control always gets to release its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Each WithEvents field lets methods in the class bind to its events with Handles clauses, and
    ''' Friend access makes it reachable from the rest of the assembly.
    ''' </summary>
    Friend WithEvents grpSonstige As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemArtDeutsch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtGeburtsdatum As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGeburtsdatum As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Unlike the neighbouring text fields, this field is typed as Eingabe rather than EingabeText,
    ''' so it does not have the same members.
    ''' </summary>
    Friend WithEvents txtKarteGesendet As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemKarteGesendet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lstAlteRingnummern As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents itemAlteRingnummern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents splitterOben As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents grpWiederfunde As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The details control is referenced by its fully qualified type name inside the
    ''' Forms.BatBase.DevEx namespace.
    ''' </summary>
    Friend WithEvents CtlBatBaseDetails As NORNERIO.MultiBaseCS.Forms.BatBase.DevEx.ctlBatBaseDetails

    ''' <summary>
    ''' A compile-time integer constant, so it can be used anywhere a constant expression is
    ''' required.
    ''' </summary>
    Private Const cID_Modul As Integer = 13

#Region "Constanten der Registry"

    ''' <summary>
    ''' A fixed string key under which this control's settings are grouped in the registry.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BatBase.ctlBatBase"
    Private _Bars As clsBars


#End Region
    Private _frmEditBatBaseWiederfund As frmEditWiederfund


    Private _Karten As clsBatBaseKarten
    Private _Map As UserControls.clsMap
    Private _App As clsApplication


    Private _Beringungen As clsBatBaseBeobachtungen

    Private _BatBaseFunctions As clsBatBaseFunctions

    Private _ArtDisplayModus As clsEnums.eArtDisplayModus

    ''' <summary>
    ''' These flags all start False and _Filter_Ringnummer starts as Nothing until some code assigns
    ''' them.
    ''' </summary>
    Private _LoadInProgress As Boolean
    Private _SelectionInProgress As Boolean
    Private _IsNewBeringung As Boolean
    Private _NavigationInProgress As Boolean
    Private _HasChanged As Boolean
    Private _IsLocked As Boolean
    Private _IsInit As Boolean
    Private _Filter_Ringnummer As String


    ''' <summary>
    ''' The button keys are Const strings, so lookups by key depend on exact spelling and can be
    ''' used in Select Case.
    ''' </summary>
    Private Const cKnopf_ShowInMapBeringung As String = "ShowInMapBeringung"
    Private Const cKnopf_ShowInMapFlugstrecke As String = "ShowInMapFlugstrecke"
    Private Const cKnopf_AddWiederfund As String = "AddWiederfund"

    Private Const cKnopf_Datenpflege As String = "Datenpflege"


    Private Const cKnopf_ColumnSelector As String = "ColumnSelector"

    Private Const cKnopf_ReloadList As String = "ReloadList"


    ''' <summary>
    ''' Because these are ReadOnly, they can only be set in a declaration or a constructor;
    ''' otherwise they stay Nothing.
    ''' </summary>
    Private ReadOnly _MenuHelferDataGridView As NORNERIO.Standard.DevEx.clsContextMenu
    Private ReadOnly _MenuHelferBeringung As NORNERIO.Standard.DevEx.clsContextMenu

    Private _ContextMenu_DataGridView As DevExpress.Utils.Menu.DXPopupMenu


    ''' <summary>
    ''' With no handler attached, RaiseEvent on these events does nothing, so raising them needs no
    ''' null check.
    ''' </summary>
    Public Event MustRefreshButtons As MustRefreshButtonsEventHandler
    Public Event RingnummerChanged As RingnummerChangedEventHandler
    Public Event IsShowDetailsChanged As IsShowDetailsChangedEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler


    ''' <summary>
    ''' Date menu ids start at 100001, which keeps them apart from the grid (2000xx) and ring-entry
    ''' (4000xx) ids.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001

    Private Const cMenu_Datum_Calender As Integer = 100002


#Region "Datagridview"

    ''' <summary>
    ''' These ids are Public so code outside the class can match a chosen menu item against them;
    ''' they run 200001 to 200015 without gaps.
    ''' </summary>
    Public Const cMenu_DataGrid_Wiederfund_New As Integer = 200001

    Public Const cMenu_DataGrid_Wiederfund_Edit As Integer = 200002
    Public Const cMenu_DataGrid_Wiederfund_Delete As Integer = 200003

    Public Const cMenu_DataGrid_Wiederfund_ShowInMap As Integer = 200004

    Public Const cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer As Integer = 200005  'KarteSenden
    Public Const cMenu_DataGrid_Wiederfund_Karte_AddToStapel As Integer = 200006    ' " Add To Stapel
    Public Const cMenu_DataGrid_Wiederfund_Karte_PrintStapel As Integer = 200007
    Public Const cMenu_DataGrid_Wiederfund_Column_Selector As Integer = 200008
    Public Const cMenu_DataGrid_Wiederfund_Change_Ringnummer As Integer = 200009
    Public Const cMenu_DataGrid_Wiederfund_Literatur As Integer = 200010

    Public Const cMenu_DataGrid_Update_ZusatzData As Integer = 200011
    Public Const cMenu_DataGrid_Wiederfund_Karte_eMail_Finder As Integer = 200012
    Public Const cMenu_DataGrid_Wiederfund_Duplicate As Integer = 200013
    Public Const cMenu_DataGrid_Wiederfund_Karte_ClearStapel As Integer = 200014
    Public Const cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel As Integer = 200015

#End Region


#Region "Beringungs"


    ''' <summary>
    ''' The 4000xx block runs 400001 to 400008, so none of these ids overlaps a grid or date id.
    ''' </summary>
    Public Const cMenu_Beringung_Karte_eMail_Beringer As Integer = 400001  'KarteSenden
    Public Const cMenu_Beringung_Karte_AddToStapel As Integer = 400002    ' " Add To Stapel
    Public Const cMenu_Beringung_Karte_PrintStapel As Integer = 400003
    Public Const cMenu_Beringung_Karte_Karte_ClearStapel As Integer = 400004
    Public Const cMenu_Beringung_Karte_Karte_PDFFromStapel As Integer = 400005
    Public Const cMenu_Beringung_Karte_ShowInMap As Integer = 400006
    Public Const cMenu_Beringung_Karte_Literatur As Integer = 400007
    Public Const cMenu_Beringung_Karte_ShowFlugstrecke As Integer = 400008

#End Region

End Class
End Namespace
