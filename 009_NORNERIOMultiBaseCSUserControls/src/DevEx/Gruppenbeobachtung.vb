' Declares the state of a layout-based DevExpress user control that inherits ctlBase. It holds
' layout items and references to application, observation and function objects. It also keeps
' location and data-field settings, lock and progress flags, context-menu helpers, and the events
' the control exposes to its host. Buttons are identified by string keys. Menu entries carry
' integer IDs whose leading digit marks the menu family they belong to.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraLayout
Imports System.ComponentModel

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets methods of this class bind to these layout items' events through
    ''' Handles clauses, and lets other code in the same assembly reach the items; assigning a new
    ''' object to one of these fields moves such handlers over to that object.
    ''' </summary>
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem


    ''' <summary>
    ''' Like every Boolean field in this class, this flag starts as False and keeps that value until
    ''' code assigns it.
    ''' </summary>
    Private _IsInit As Boolean


    Private _App As clsApplication
    Private _BeobachtungGroupBasis As clsBeobachtung
    Private _Beobachtungen As clsBeobachtungen
    Private _Func As clsFunctions

    Private _frmSearchOrte As frmSearchOrte
    Private _Fundpunkt As clsFundpunkt

    Private _GUID_Ort As String
    Private _Flag_Basisort As Boolean
    Private _LeeresKopfsymbol As Image

    Private _GUID_Group_Prev As String

    Private _KategorieIconsField As String
    Private _FieldName_GUID_Daten As String
    Private _FieldName_Aenderungsschutz As String
    Private _FieldName_ID_Qualitaet As String
    Private _FieldName_ID_Kategorie As String

    ''' <summary>
    ''' Each of these twenty events can be raised only with RaiseEvent from inside this class; a
    ''' host subscribes with Handles or AddHandler, and raising an event that has no subscribers
    ''' does nothing.
    ''' </summary>
    Public Event Navigating As NavigatingEventHandler
    Public Event GroupChanged As GroupChangedEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event MapTypeChanged As MapTypeChangedEventHandler
    Public Event ResetMapControl As ResetMapControlEventHandler
    Public Event DisplayEPSGChange As DisplayEPSGChangeEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event SaveOrt As SaveOrtEventHandler
    Public Event CreateBeobachter As CreateBeobachterEventHandler
    Public Event CreateHerkunft As CreateHerkunftEventHandler
    Public Event NewButtonClick As NewButtonClickEventHandler
    Public Event Stored As StoredEventHandler
    Public Event FundpunktChanged As FundpunktChangedEventHandler
    Public Event EditBeobachtung As EditBeobachtungEventHandler
    Public Event EditItems As EditItemsEventHandler
    Public Event EditItemsMemo As EditItemsMemoEventHandler
    Public Event AddBeobachtung As AddBeobachtungEventHandler
    Public Event SetNewLockStatus As SetNewLockStatusEventHandler
    Public Event ShowDatensatz As ShowDatensatzEventHandler
    Public Event ShowAddIn As ShowAddInEventHandler

    ''' <summary>
    ''' ReadOnly means this helper can be assigned only in its declaration or in a constructor of
    ''' this class; since none of these helpers has an initializer here, each stays Nothing unless a
    ''' constructor sets it, and its reference cannot be swapped afterwards, although the menu
    ''' object itself can still be changed.
    ''' </summary>
    Private ReadOnly _MenuHelferOrt As clsContextMenu

    Private ReadOnly _MenuHelferBeobachtungAdd As clsContextMenu

    Private ReadOnly _MenuHelferBeobachtungAddNegativ As clsContextMenu

    Private ReadOnly _MenuHelferBeobachtungAddNichtKartiert As clsContextMenu

    Private ReadOnly _MenuHelferAllgemein As clsContextMenu

    Private ReadOnly _MenuHelferList As clsContextMenu
    ''' <summary>
    ''' Unlike the ReadOnly helpers above, the list popup field is writable, so a new DXPopupMenu
    ''' can replace it at any time.
    ''' </summary>
    Private _ContextMenu_List As DXPopupMenu

    Private _ImageList_KategorieIcons As ImageList

    Private _IsLocked As Boolean
    Private _IsWriteProtected As Boolean

    ''' <summary>
    ''' Each button key's string value equals the text after the cKnopf_ prefix, for example
    ''' cKnopf_Lock is "Lock", so the value can be read straight off the constant's name.
    ''' </summary>
    Private Const cKnopf_Lock As String = "Lock"
    Private Const cKnopf_GotoEinzeldatensatz As String = "GotoEinzeldatensatz"
    Private Const cKnopf_GotoAddIn As String = "GotoAddIn"
    Private Const cKnopf_AllgemeinMenu As String = "AllgemeinMenu"
    Private Const cKnopf_OrtMenu As String = "OrtMenu"
    Private Const cKnopf_OrtRasterAssistent As String = "OrtRasterAssistent"
    Private Const cKnopf_OrtCoordsCode As String = "OrtCoordsCode"
    Private Const cKnopf_OrtSearch As String = "OrtSearch"
    Private Const cKnopf_OrtShowMap As String = "OrtShowMap"
    Private Const cKnopf_BeobachtungAdd As String = "BeobachtungAdd"
    Private Const cKnopf_BeobachtungAddNegativ As String = "BeobachtungAddNegativ"
    Private Const cKnopf_BeobachtungAddNichtKartiert As String = "BeobachtungAddNichtKartiert"
    Private Const cKnopf_ColumnSelector As String = "ColumnSelector"
    Private Const cKnopf_RefreshList As String = "RefreshList"

    ''' <summary>
    ''' Menu IDs share a leading digit per menu family: 2 for the general menu, 3 for the location
    ''' menu, 4 for adding observations, 5 for copying identifiers and 6 for the list menu; a new
    ''' entry should take its family's leading digit and a number no other constant here already
    ''' uses.
    ''' </summary>
    Private Const cMenu_Allgemein_Copy As Integer = 200001
    Private Const cMenu_Allgemein_Fields As Integer = 200002
    Private Const cMenu_Allgemein_CreateBeobachter As Integer = 200003
    Private Const cMenu_Allgemein_CreateHerkunft As Integer = 200004
    Private Const cMenu_Allgemein_Copy_Group As Integer = 200005
    ''' <summary>
    ''' The location IDs are not consecutive, running 300001, 300002, then 300004 through 300008 and
    ''' 300014 through 300018, so the next free number cannot be worked out from how many entries
    ''' exist.
    ''' </summary>
    Private Const cMenu_Ort_RasterAssistent As Integer = 300001
    Private Const cMenu_Ort_CalcHoehe As Integer = 300002
    Private Const cMenu_Ort_SearchOrt As Integer = 300004
    Private Const cMenu_Ort_SaveOrt As Integer = 300005
    Private Const cMenu_Ort_EditOrt As Integer = 300006
    Private Const cMenu_Ort_ClearOrt As Integer = 300007
    Private Const cMenu_Ort_ShowInMap As Integer = 300008
    Private Const cMenu_Ort_Map_ResetMapControl As Integer = 300014
    Private Const cMenu_Ort_Map_ChangeDisplayEPSG As Integer = 300015
    Private Const cMenu_Ort_MapProperties As Integer = 300016
    Private Const cMenu_Ort_Fields As Integer = 300017
    Private Const cMenu_Ort_CoordsCode As Integer = 300018
    ''' <summary>
    ''' Across the plain, negative and not-mapped add sets, the tens digit selects the set (0, 1 or
    ''' 2) and the last digit selects the species group, which is the same in all three sets: Voegel
    ''' is 400005, 400015 and 400025, and Pilze is 400008, 400018 and 400028.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew As Integer = 400001
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien As Integer = 400002
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische As Integer = 400003
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere As Integer = 400004
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel As Integer = 400005
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose As Integer = 400006
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen As Integer = 400007
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze As Integer = 400008
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ As Integer = 4000011
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Amphibien As Integer = 400012
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Fische As Integer = 400013
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Saeugetiere As Integer = 400014
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Voegel As Integer = 400015
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Wirbellose As Integer = 400016
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pflanzen As Integer = 400017
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pilze As Integer = 400018
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert As Integer = 400021
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Amphibien As Integer = 400022
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Fische As Integer = 400023
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Saeugetiere As Integer = 400024
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Voegel As Integer = 400025
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Wirbellose As Integer = 400026
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pflanzen As Integer = 400027
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pilze As Integer = 400028

    ''' <summary>
    ''' The copy-identifier IDs also skip numbers (500002, 500003, 500006, 500007, 500010, 500018),
    ''' so any new one must be checked against every existing value rather than taken as the next in
    ''' line.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyGUIDGroup As Integer = 500002
    Private Const cMenu_Allgemein_CopyGUIDBeobachter As Integer = 500003
    Private Const cMenu_Allgemein_CopyGUIDHerkunft As Integer = 500006
    Private Const cMenu_Allgemein_CopyGUIDOrt As Integer = 500007
    Private Const cMenu_Allgemein_CopyIDToleranz As Integer = 500010
    Private Const cMenu_Allgemein_CopySeperator As Integer = 500018

    ''' <summary>
    ''' The list-menu IDs run without gaps from 600001 to 600013 in declaration order, so the next
    ''' list entry would take 600014.
    ''' </summary>
    Private Const cMenu_List_CopyValue As Integer = 600001
    Private Const cMenu_List_EditBeobachtung As Integer = 600002
    Private Const cMenu_List_EditValue As Integer = 600003
    Private Const cMenu_List_DeleteBeobachtung As Integer = 600004
    Private Const cMenu_List_ResolveFromGroup As Integer = 600005
    Private Const cMenu_List_GotoDatensatz As Integer = 600006
    Private Const cMenu_List_EditValueMemo As Integer = 600007
    Private Const cMenu_List_ShowColumnSelector As Integer = 600008
    Private Const cMenu_List_SetKorrekturElemente As Integer = 600009
    Private Const cMenu_List_AddLiteraturMapping As Integer = 600010
    Private Const cMenu_List_Literatur As Integer = 600011
    Private Const cMenu_List_EditLiteraturMappingBeobachtung As Integer = 600012
    Private Const cMenu_List_EditLiteraturMappingArt As Integer = 600013

    ''' <summary>
    ''' These two progress flags are plain Booleans that start as False; their declarations set no
    ''' other value and never reset them.
    ''' </summary>
    Private _NavigationInProgress As Boolean
    Private _LoadInProgress As Boolean

    ''' <summary>
    ''' Two independent clsZeilenlayout references, one named for general rows and one for location
    ''' rows; both start as Nothing, so each must be assigned before any member of it is used.
    ''' </summary>
    Private _Zeilenlayout_Allgemein As clsZeilenlayout
    Private _Zeilenlayout_Ort As clsZeilenlayout

    Private _Beschreibung As String
    Private _IsZustandSetzen As Boolean

End Class
End Namespace
