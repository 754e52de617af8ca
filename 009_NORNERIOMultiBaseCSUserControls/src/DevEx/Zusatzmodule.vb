' Holds the shared state, public events and fixed identifiers of a user control derived from
' NORNERIO.Standard.Controls.DevEx.ctlBase. The Dispose override releases the designer component
' container before passing control to the base class. Private fields keep application, Ort,
' Aufnahme and add-in data list references, a popup menu and a column-selection form whose events
' are wired through WithEvents. Integer constants in separate numeric ranges identify context-menu
' commands, and string constants identify toolbar buttons.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraVerticalGrid
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.Data.Filtering
Imports System.ComponentModel
Imports NORNERIO.Standard.GIS.Core.Feature
Imports NetTopologySuite.Geometries
Imports DevExpress.XtraGrid.Views.BandedGrid

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Zusatzmodule
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose call; when disposing is
            ' False the container is left untouched and only the base class cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private Const cRegistryName As String = "UserControls.Zusatzmodule"

    Private Const cMinSplitterDistance As Integer = 80

    ''' <summary>
    ''' These four references start as Nothing and are not set by their declarations, so any code
    ''' that reads them must cope with Nothing until they are assigned.
    ''' </summary>
    Private _App As clsApplication
    Private _Ort As clsOrt
    Private _Aufnahme As clsAufnahme
    Private _AddInDataList As clsAddInDataList

    Private _ContextMenu_List As DevExpress.Utils.Menu.DXPopupMenu
    ''' <summary>
    ''' Because the field is declared WithEvents, methods with a Handles clause on it follow
    ''' whichever form instance is assigned; replacing or clearing the field detaches those handlers
    ''' from the old instance.
    ''' </summary>
    Private WithEvents _ColSelection As frmColumnSelection
    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is attached, so the host may
    ''' subscribe to any subset of them.
    ''' </summary>
    Public Event AddInTypeChanged As AddInTypeChangedEventHandler
    Public Event SearchOrt As SearchOrtEventHandler
    Public Event SearchAufnahme As SearchAufnahmeEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event ShowDatensatz As ShowDatensatzEventHandler
    Public Event Navigating As NavigatingEventHandler
    Public Event EditBeobachtung As EditBeobachtungEventHandler
    Public Event CopyBeobachtung As CopyBeobachtungEventHandler
    Public Event AddBeobachtung As AddBeobachtungEventHandler
#Region "Constants Menu List"
    ''' <summary>
    ''' List context-menu command ids sit in the 600000 range, apart from the 400000, 500000 and
    ''' 700000 add-new ranges below.
    ''' </summary>
    Private Const cMenu_List_CopyValue As Integer = 600001
    Private Const cMenu_List_EditBeobachtung As Integer = 600002
    Private Const cMenu_List_DeleteBeobachtung As Integer = 600003
    Private Const cMenu_List_GotoDatensatz As Integer = 600004
    Private Const cMenu_List_CopyBeobachtung As Integer = 600005
    Private Const cMenu_List_ShowColumnSelector As Integer = 600006
#End Region
#Region "Constants Menu BeobachtungGroup Basis"
    ''' <summary>
    ''' The last digits name the group and repeat across the three add-new blocks: Amphibien is
    ''' 400002 here, 500002 in the Negativ block and 700002 in the NichtKartiert block, so only the
    ''' leading digit separates the blocks. Biber and BiberKuerzel appear only in this block.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien As Integer = 400002
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische As Integer = 400003
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere As Integer = 400004
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel As Integer = 400005
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose As Integer = 400006
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen As Integer = 400007
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze As Integer = 400008
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Brutplatz As Integer = 400010
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz As Integer = 400011
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Biber As Integer = 400012
    Private Const cMenu_BeobachtungGroupBasis_AddNew_BiberKuerzel As Integer = 400013
#End Region
#Region "Constants Menu BeobachtungGroup Basis Negativ"
    ''' <summary>
    ''' Same suffixes as the block above with a leading 5; Biber and BiberKuerzel have no entry
    ''' here.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien_Negativ As Integer = 500002
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische_Negativ As Integer = 500003
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_Negativ As Integer = 500004
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel_Negativ As Integer = 500005
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_Negativ As Integer = 500006
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_Negativ As Integer = 500007
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze_Negativ As Integer = 500008
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_Negativ As Integer = 500010
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_Negativ As Integer = 500011
#End Region
#Region "Constants Menu BeobachtungGroup Basis Nicht Kartiert"
    ''' <summary>
    ''' Same suffixes again with a leading 7, again without Biber entries.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien_NichtKartiert As Integer = 700002
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische_NichtKartiert As Integer = 700003
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_NichtKartiert As Integer = 700004
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel_NichtKartiert As Integer = 700005
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_NichtKartiert As Integer = 700006
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_NichtKartiert As Integer = 700007
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze_NichtKartiert As Integer = 700008
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_NichtKartiert As Integer = 700010
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_NichtKartiert As Integer = 700011
#End Region
    ''' <summary>
    ''' Shares the 400000 range with the plain add-new ids but uses 400050, which is distinct from
    ''' every group suffix in that range.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_ShowColumnSelector As Integer = 400050

#Region "Toolbar Ort & Aufnahmedaten Constants"
    ''' <summary>
    ''' Toolbar button keys: each value equals its constant name without the cKnopf_ prefix, and all
    ''' fifteen values across both regions differ from one another.
    ''' </summary>
    Private Const cKnopf_AufnahmeAdd As String = "AufnahmeAdd"
    Private Const cKnopf_AufnahmeSearch As String = "AufnahmeSearch"
    Private Const cKnopf_OrtSearch As String = "OrtSearch"
    Private Const cKnopf_OrtEdit As String = "OrtEdit"
    Private Const cKnopf_OrtShowMap As String = "OrtShowMap"
    Private Const cKnopf_SaveData As String = "SaveData"
    Private Const cKnopf_GotoParent As String = "GotoParent"
    Private Const cKnopf_AddItem As String = "AddItem"
#End Region
#Region "Toolbar Beobachtungen Constants"
    Private Const cKnopf_ShowAllItems As String = "ShowAllItems"
    Private Const cKnopf_BeobachtungAdd As String = "BeobachtungAdd"
    Private Const cKnopf_BeobachtungAddNegativ As String = "BeobachtungAddNegativ"
    Private Const cKnopf_BeobachtungAddNichtKartiert As String = "BeobachtungAddNichtKartiert"
    Private Const cKnopf_ColumnSelector As String = "ColumnSelector"
    Private Const cKnopf_ShowFilterBar As String = "ShowFilterBar"
    Private Const cKnopf_RefreshList As String = "RefreshList"
#End Region

End Class
End Namespace
