' Declares the delegate signatures that events of the Beobachtungen_List control can use, and a
' private enumeration of fixed integer identifiers for its menu commands. The delegates only fix
' what each event hands to its handlers: most pass record keys as GUID strings, singly or in
' lists. The enumeration splits into two numeric bands, 2000xx for entries of the list's own menu
' and 1000xx for entries of the filter bar menu. This part holds no state and no logic, so it
' imposes no call order.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.DevEx.Sorting.CustomSortProviders
Imports NORNERIO.DevEx.Sorting.IMultiValue
Imports NORNERIO.DevEx.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.GroupList
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.PromptBuilder
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports GuidOption = NORNERIO.DevEx.UserControls.Core.GuidOption
Imports IGuidProvider = NORNERIO.DevEx.UserControls.Core.IGuidProvider
Imports LoggedListBase = NORNERIO.DevEx.UserControls.Core.LoggedListBase
Imports Menu_Besonderes = NORNERIO.XMind.BaseClasses.Menu_Besonderes

Namespace DevEx
Partial Public Class Beobachtungen_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Delegates only define handler signatures; an event declared with one of them passes exactly
    ''' these arguments. Record keys travel as strings, not as parsed Guid values.
    ''' </summary>
    Public Delegate Sub AddToEtikettendruckEventHandler(GUIDs_Daten As List(Of String))
    Public Delegate Sub CloseWaitBarEventHandler()
    Public Delegate Sub DBFFileLoadedEventHandler()
    Public Delegate Sub DeleteItemsEventHandler()
    Public Delegate Sub EditBirdBaseItemEventHandler(GUID_Daten As String)
    ''' <summary>
    ''' The widest signature here: a handler gets the selected keys together with an edit mode, a
    ''' new value, the field to start on, and a flag to lock the field choice, all from clsEnums.
    ''' </summary>
    Public Delegate Sub EditItemsEventHandler(GUIDs_Daten As List(Of String), EditMode As clsEnums.eEditDataMode, NewValue As String, InitDataField As clsEnums.eEditDataField, DisableFieldSelection As Boolean)
    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)
    ''' <summary>
    ''' Carries two plain strings, a title and a back command, so handlers receive text rather than
    ''' objects.
    ''' </summary>
    Public Delegate Sub ListLoadedEventHandler(Title As String, BackCommand As String)
    Public Delegate Sub MoveItemsToBasketEventHandler(GUIDs_Daten As List(Of String))
    Public Delegate Sub RunUserCodeEventHandler(Prozedur As String)
    Public Delegate Sub SQLStatement_LoadEventHandler()
    Public Delegate Sub SQLStatement_SaveEventHandler(SQLStatement As String)
    Public Delegate Sub SQLStatement_ShowEventHandler()
    ''' <summary>
    ''' Tag is typed As Object, so a handler must cast it to whatever the raiser put there.
    ''' </summary>
    Public Delegate Sub SQLStatement_SyntaxClickedEventHandler(ShortText As String, Tag As Object)
    Public Delegate Sub SearchBeobachtungenEventHandler(GUIDs_Ort As List(Of String))
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub SetDescriptionEventHandler(Description As String)
    Public Delegate Sub ShowAddInEventHandler(GUID_Daten As String, ID_AddIn As Integer)
    Public Delegate Sub ShowEingabeEventHandler(GUID_Daten As String)
    Public Delegate Sub ShowGroupEventHandler(GUID_Group As String)
    Public Delegate Sub ShowInGmapMapEventHandler(ItemsKey As String)
    Public Delegate Sub ShowInMapEventHandler(GUID_Daten As String, GUID_Ort As String)
    ''' <summary>
    ''' Unlike the other map delegates, this one passes whole clsBeobachtungData objects instead of
    ''' key strings.
    ''' </summary>
    Public Delegate Sub ShowInOverViewMapEventHandler(Beobachtungen As List(Of clsBeobachtungData))
    Public Delegate Sub ShowLiteraturArtEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowLiteraturBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean)
    Public Delegate Sub ShowOrtEventHandler(GUID_Ort As String)
    Public Delegate Sub ShowWaitBarEventHandler(InfoText As String)

#Region "Main Menu"

    ''' <summary>
    ''' Private, so only code inside Beobachtungen_List, in any of its partial files, can use these
    ''' identifiers. Every member has an explicit value, so adding or reordering members never
    ''' changes an existing number. All 107 values are distinct.
    ''' </summary>
    Private Enum eMenu As Integer
        ''' <summary>
        ''' Separator entries get their own identifiers, just like clickable commands.
        ''' </summary>
        cCMenu_List_SetFilter_Seperator = 200001
        cCMenu_List_SetFilter = 200002
        cCMenu_List_CopyValue = 200003
        cCMenu_List_ShowEingabe = 200004
        cCMenu_List_ShowGroup = 200005
        cCMenu_List_ShowAddIn = 200006
        cCMenu_List_SetBookMarks = 200007
        ''' <summary>
        ''' The list band skips 200008 to 200014, 200019, 200026 to 200028 and 200030. VB still lets
        ''' an Integer in a gap be cast to eMenu, but the result matches no member.
        ''' </summary>
        cCMenu_List_ShowSelectedInMap = 200015
        cCMenu_List_ShowInMap = 200016
        cCMenu_List_DeleteItems = 200017
        cCMenu_List_AddToEtiketten = 200018
        cCMenu_List_CopyValue_Seperator = 200020
        cCMenu_List_Show_Seperator = 200021
        cCMenu_List_AddToEtiketten_Seperator = 200022
        cCMenu_List_Delete_Seperator = 200023
        cCMenu_List_EditData = 200024
        cCMenu_List_EditDetails = 200025
        cCMenu_List_EditBemerkung = 200029
        cCMenu_List_EditLockStatus = 200031
        ''' <summary>
        ''' Child entries often follow their parent directly, for example EditLockStatus 200031 with
        ''' On 200032 and Off 200033. This is not guaranteed, so code must not find children by
        ''' adding to the parent's value.
        ''' </summary>
        cCMenu_List_EditLockStatusOn = 200032
        cCMenu_List_EditLockStatusOff = 200033
        cCMenu_List_EditFilter = 200034
        cCMenu_List_EditFilterOn = 200035
        cCMenu_List_EditFilterOff = 200036
        cCMenu_List_EditExport = 200037
        cCMenu_List_EditExportOn = 200038
        cCMenu_List_EditExportOff = 200039
        cCMenu_List_ExportXLSX = 200040
        cCMenu_Papierkorb_Restore = 200041
        cCMenu_Papierkorb_Delete = 200042
        cCMenu_List_EditFiles = 200043
        cCMenu_List_EditFilesAdd = 200044
        cCMenu_List_EditFilesSelect = 200045
        cCMenu_List_EditOrtszuordnung = 200046
        cCMenu_List_EditOrtszuordnungFestSelect = 200047
        cCMenu_List_EditOrtszuordnungSave = 200048
        cCMenu_List_EditOrtszuordnungClear = 200049
        cCMenu_List_EditReferenzort = 200050
        cCMenu_List_EditCloud = 200051
        cCMenu_List_EditCloud_SyncOn = 200052
        cCMenu_List_EditCloud_Reset_Upload = 200053
        cCMenu_List_EditCloud_Reset_Download = 200054
        cCMenu_List_Edit_BirdBase_Beringung = 200055
        cCMenu_List_Edit_BirdBase_Wiederfund = 200056
        cCMenu_List_EditBeobachtungstyp = 200057
        cCMenu_List_EditBeobachtungstyp_Positiv = 200058
        cCMenu_List_EditBeobachtungstyp_Negativ = 200059
        cCMenu_List_EditBeobachtungstyp_NichtKartiert = 200060
        cCMenu_List_ExportXML = 200061
        cCMenu_List_Export = 200062
        ''' <summary>
        ''' An example of the rule above: SyncOff is 200063, while its sibling SyncOn is 200052 and
        ''' its parent EditCloud is 200051.
        ''' </summary>
        cCMenu_List_EditCloud_SyncOff = 200063
        cCMenu_List_EditFlagDataValid = 200064
        cCMenu_List_EditFlagDataValid_DataValid = 200065
        cCMenu_List_EditFlagDataValid_KorrekturDataValid = 200066
        cCMenu_List_EditFlagDataValid_DruckstatusValid = 200067
        cCMenu_List_EditFlagDataValid_All = 200068
        cCMenu_List_EditFlagDataValid_DoWork = 200069
        cCMenu_List_EditFlagDataValid_All_Seperator = 200070
        cCMenu_List_EditFlagDataValid_DoWork_Seperator = 200071
        cCMenu_List_EditGruppenbeobachtung = 200072
        cCMenu_List_EditGruppenbeobachtung_Gruppe = 200073
        cCMenu_List_EditGruppenbeobachtung_Einzelbeobachtung = 200074
        cCMenu_List_CopyKeyValues = 200075
        cCMenu_List_CopyKeyValues_GUID_Daten = 200076
        ''' <summary>
        ''' Likewise, BasisOrtSelect 200077 is far from the other Ortszuordnung entries, 200046 to
        ''' 200049.
        ''' </summary>
        cCMenu_List_EditOrtszuordnungBasisOrtSelect = 200077
        cCMenu_List_EditAnzahl = 200078
        cCMenu_List_Duplikate = 200079
        cCMenu_List_Duplikate_Remove = 200080
        cCMenu_List_Duplikate_Remove_And_Deactivate = 200081
        cCMenu_List_SetKorrekturElemente = 200082
        cCMenu_List_AddLiteraturMapping = 200083
        cCMenu_List_Literatur = 200084
        cCMenu_List_EditLiteraturMappingBeobachtung = 200085
        cCMenu_List_EditLiteraturMappingArt = 200086
        cCMenu_List_SpatialQuery = 200087
        cCMenu_List_Duplikate_Expand_All = 200088
        cCMenu_List_Duplikate_Close_All = 200089
        cCMenu_List_EditOrt = 200090
        cCMenu_List_ShowOrt = 200091
        cCMenu_List_Ort_CopyWKT = 200092
        cCMenu_List_Ort_ShowInWebTileMap = 200093
        cCMenu_List_Ort_FilterOrt = 200094
        cCMenu_List_Ort_FilterOrtRekursiv = 200095
        cCMenu_List_Duplikate_Delete = 200096
        cCMenu_List_Duplikate_Delete_All = 200097
        cCMenu_List_Datenpflege = 200098
        cCMenu_List_Datenpflege_Wetterdaten = 200099
        cCMenu_List_Datenpflege_Hoehe = 200100
        cCMenu_List_Datenpflege_Ortsbezeichnung = 200101
        ''' <summary>
        ''' Filter bar values start at 100001, below every list value, so a value's band alone tells
        ''' which menu it belongs to. This band skips 100005 and 100009.
        ''' </summary>
        cCMenu_FilterBar_CountItems = 100001
        cCMenu_FilterBar_SyntaxCheck = 100002
        cCMenu_FilterBar_ClearFilter = 100003
        cCMenu_FilterBar_ShowSQLStatements = 100004
        cCMenu_FilterBar_LoadSQLStatement = 100006
        cCMenu_FilterBar_SaveSQLStatement = 100007
        cCMenu_FilterBar_ResetFilter = 100008
        cCMenu_FilterBar_ShowLastSQLStatement = 100010
        cCMenu_FilterBar_SimpleSyntaxHelp = 100011
        cCMenu_FilterBar_FontSize_Small = 100012
        cCMenu_FilterBar_FontSize_Medium = 100013
        cCMenu_FilterBar_FontSize_Large = 100014
        ''' <summary>
        ''' The FontSize parent, 100015, is numbered after its three size entries, 100012 to 100014,
        ''' so a parent does not always have the lowest value in its group.
        ''' </summary>
        cCMenu_FilterBar_FontSize = 100015
        cCMenu_FilterBar_ShowFilter = 100016
        cCMenu_FilterBar_KIPrompt = 100017
        ''' <summary>
        ''' This separator, 100018, is the highest filter bar value and sits right after the entry
        ''' it accompanies.
        ''' </summary>
        cCMenu_FilterBar_KIPromptSeperator = 100018
    End Enum

#End Region

End Class

End Namespace
