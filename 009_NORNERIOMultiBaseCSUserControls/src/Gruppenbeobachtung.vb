' Holds the state behind a user control for a group of observations: the application object, a
' base observation and a collection of observations, identifiers for the place and the group, lock
' and progress flags, the public events through which it reports actions to its host, seven
' context menu strips and the integer command constants for their items. Most of this state
' belongs to each instance of the control. The icon painter is shared by every instance. The
' command constants are grouped in numeric blocks so that each menu's items stay apart.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.Views
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.PDF
Imports System.Drawing.Drawing2D
Imports DotSpatial.Projections
Imports TaskDialogInterop
Imports WinControls
Imports GMap.NET
Imports WinControls.ListView.DataGridViewPrintControl
Imports NORNERIO.MultiBaseCS.UserControls.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Gruppenbeobachtung
  Inherits System.Windows.Forms.UserControl

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

#Region "Membervariables"
  Private Const cRegistryName As String = "UserControls.Gruppenbeobachtung"

  ''' <summary>
  ''' Boolean fields declared without an initializer start as False, so a new control begins
  ''' uninitialized, unlocked and not in navigation or loading.
  ''' </summary>
  Private _IsInit As Boolean

  Private _App As clsApplication
  ''' <summary>
  ''' One observation held as the group's base, kept separately from the collection of observations
  ''' below.
  ''' </summary>
  Private _BeobachtungGroupBasis As clsBeobachtung
  Private _Beobachtungen As clsBeobachtungen
  Private _Func As BaseClasses.clsFunctions
  Private _frmSearchOrte As frmSearchOrte
  Private _Fundpunkt As clsFundpunkt

  Private _GUID_Ort As String = ""
  Private _Flag_Basisort As Boolean
  Private _GUID_Group_Prev As String

  Private _KategorieIconsField As String

  Private _FieldName_GUID_Daten As String
  Private _FieldName_Aenderungsschutz As String
  Private _FieldName_ID_Qualitaet As String
  Private _FieldName_ID_Kategorie As String

#End Region
#Region "Eigenschaften"

  ''' <summary>
  ''' These four flags all start as False, so a fresh control is unlocked, not write-protected and
  ''' not in the middle of navigating or loading.
  ''' </summary>
  Private _IsLocked As Boolean
  Private _IsWriteProtected As Boolean
  Private _NavigationInProgress As Boolean
  Private _LoadInProgress As Boolean
#End Region
#Region "Events"

#Region "Navigating-Event"
#End Region
#Region "GroupChanged-Event"
#End Region
#Region "ShowInMap-Event"
#End Region
#Region "MapTypeChanged-Event"
#End Region
#Region "ResetMapControl"
#End Region
#Region "DisplayEPSGChanged"
#End Region
  '20.04.2023 Group-OrtWerte_Bearbeitung-Event
#Region "EditModeChanged-Event"
#End Region
#Region "SaveOrt-Event"
#End Region
#Region "CreateBeobachter-Event"
#End Region
#Region "CreateHerkunft-Event"
#End Region

#Region "NewButtonClick-Event"
  ''' <summary>
  ''' In Visual Basic, events can be raised only by the class that declares them, so the host can
  ''' subscribe to these but cannot trigger them.
  ''' </summary>
  Public Event NewButtonClick As NewButtonClickEventHandler
#End Region
#Region "Stored-Event"
  Public Event Stored As StoredEventHandler
#End Region

#Region "Open_FormBeobachtungen-Event"
  Public Event EditBeobachtung As EditBeobachtungEventHandler
#End Region
#Region "Open_FormItems-Event"
  Public Event EditItems As EditItemsEventHandler
#End Region
#Region "Open_FormMemoItems-Event"
  Public Event EditItemsMemo As EditItemsMemoEventHandler
#End Region

#Region "AddBeobachtung-Event"
  Public Event AddBeobachtung As AddBeobachtungEventHandler
#End Region

#Region "SetNewLockStatus-Event"
  Public Event SetNewLockStatus As SetNewLockStatusEventHandler
#End Region
#Region "ShowDatensatz-Event"
  Public Event ShowDatensatz As ShowDatensatzEventHandler
#End Region
#Region "ShowAddIn-Event"
  Public Event ShowAddIn As ShowAddInEventHandler
#End Region
#Region "SelectionChanged-Event"
  Public Event SelectionChanged As SelectionChangedEventHandler
#End Region

#Region "ShowLiteraturArt-Event"
  Public Event ShowLiteraturArt As ShowLiteraturArtEventHandler
#End Region
#Region "ShowLiteraturBeobachtung-Event"
  Public Event ShowLiteraturBeobachtung As ShowLiteraturBeobachtungEventHandler
#End Region

#End Region

#Region "ContextMenu"

  ''' <summary>
  ''' The seven strips are created when each instance is constructed. WithEvents lets handlers in
  ''' this class bind to their events through Handles clauses.
  ''' </summary>
  Private WithEvents _ContextMenu_Datum As New ContextMenuStrip
  Private WithEvents _ContextMenu_Ort As New ContextMenuStrip
  Private WithEvents _ContextMenu_BeobachtungAdd As New ContextMenuStrip
  Private WithEvents _ContextMenu_BeobachtungAddNegativ As New ContextMenuStrip
  Private WithEvents _ContextMenu_BeobachtungAddNichtKartiert As New ContextMenuStrip
  Private WithEvents _ContextMenu_Allgemein As New ContextMenuStrip
  Private WithEvents _ContextMenu_List As New ContextMenuStrip

  ''' <summary>
  ''' Command IDs are numbered in blocks by leading digit: 1 for date, 2 for general, 3 for place, 4
  ''' for adding observations, 5 for copying identifiers, and 6 for the list. No two constants share
  ''' a value.
  ''' </summary>
  Private Const cMenu_Datum_Heute = 100001
  Private Const cMenu_Datum_Calender = 100002
  Private Const cMenu_Datum_Delete = 100003

  Private Const cMenu_Allgemein_Copy = 200001
  Private Const cMenu_Allgemein_Fields = 200002
  Private Const cMenu_Allgemein_CreateBeobachter = 200003
  Private Const cMenu_Allgemein_CreateHerkunft = 200004
  Private Const cMenu_Allgemein_Copy_Group = 200005

  Private Const cMenu_Ort_RasterAssistent = 300001
  Private Const cMenu_Ort_CalcHoehe = 300002
  Private Const cMenu_Ort_SearchOrt = 300004
  Private Const cMenu_Ort_SaveOrt = 300005
  Private Const cMenu_Ort_EditOrt = 300006
  Private Const cMenu_Ort_ClearOrt = 300007
  Private Const cMenu_Ort_ShowInMap = 300008

  ''' <summary>
  ''' Map options form their own sub-block of the place range, starting at 300010.
  ''' </summary>
  Private Const cMenu_Ort_Map_Dateibasiert = 300010
  Private Const cMenu_Ort_Map_WebTileServer = 300012
  Private Const cMenu_Ort_Map_WMS = 300013
  Private Const cMenu_Ort_Map_ResetMapControl = 300014
  Private Const cMenu_Ort_Map_ChangeDisplayEPSG = 300015

  Private Const cMenu_Ort_MapProperties = 300016
  Private Const cMenu_Ort_Fields = 300017
  Private Const cMenu_Ort_CoordsCode = 300018

  ''' <summary>
  ''' The add commands come in three parallel sub-blocks: plain at 40000x, negative at 40001x and
  ''' not-mapped at 40002x. Within each, the last digit names the same group, with 2 for amphibians
  ''' through 8 for fungi. For example, birds are 400005, 400015 and 400025.
  ''' </summary>
  Private Const cMenu_BeobachtungGroupBasis_AddNew = 400001
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien = 400002
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische = 400003
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere = 400004
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel = 400005
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose = 400006
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen = 400007
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze = 400008

  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ = 4000011
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Amphibien = 400012
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Fische = 400013
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Saeugetiere = 400014
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Voegel = 400015
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Wirbellose = 400016
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pflanzen = 400017
  Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pilze = 400018

  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert = 400021
  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Amphibien = 400022
  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Fische = 400023
  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Saeugetiere = 400024
  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Voegel = 400025
  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Wirbellose = 400026
  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pflanzen = 400027
  Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pilze = 400028

  ''' <summary>
  ''' Items that copy identifiers to the clipboard use the 5 block even though their names belong to
  ''' the general menu, which keeps them apart from the 2000xx general commands.
  ''' </summary>
  Private Const cMenu_Allgemein_CopyGUIDGroup = 500002
  Private Const cMenu_Allgemein_CopyGUIDBeobachter = 500003
  Private Const cMenu_Allgemein_CopyGUIDHerkunft = 500006
  Private Const cMenu_Allgemein_CopyGUIDOrt = 500007
  Private Const cMenu_Allgemein_CopyIDToleranz = 500010
  Private Const cMenu_Allgemein_CopySeperator = 500018

  ''' <summary>
  ''' Commands for the observation list, from copying a cell value to editing literature mappings.
  ''' </summary>
  Private Const cMenu_List_CopyValue = 600001
  Private Const cMenu_List_EditBeobachtung = 600002
  Private Const cMenu_List_EditValue = 600003
  Private Const cMenu_List_DeleteBeobachtung = 600004
  Private Const cMenu_List_ResolveFromGroup = 600005
  Private Const cMenu_List_GotoDatensatz = 600006
  Private Const cMenu_List_EditValueMemo = 600007
  Private Const cMenu_List_ShowColumnSelector = 600008
  Private Const cMenu_List_SetKorrekturElemente = 600009
  Private Const cMenu_List_AddLiteraturMapping = 600010
  Private Const cMenu_List_Literatur = 600011
  Private Const cMenu_List_EditLiteraturMappingBeobachtung = 600012
  Private Const cMenu_List_EditLiteraturMappingArt = 600013

#Region "View_Beobachtung"

  ''' <summary>
  ''' Declared WithEvents so that events from the column-selection form can be handled in this
  ''' class.
  ''' </summary>
  Private WithEvents _ColSelection As frmColumnSelection

  ''' <summary>
  ''' Shared, so a single painter serves every instance of the control.
  ''' </summary>
  Private Shared _IconPainter As Syncfusion.Drawing.IconPaint
  ''' <summary>
  ''' The image list for category icons belongs to each instance, unlike the shared painter above.
  ''' </summary>
  Private _ImageList_KategorieIcons As ImageList

#End Region
#End Region

End Class
