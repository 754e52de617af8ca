' Declares the callback signatures and the numeric menu IDs that this list control uses. Three
' delegate types describe handlers that receive either a data GUID with an edit flag, a place
' GUID, or an info text for a wait bar. A private integer enum gives every context menu entry its
' own fixed ID, and that includes the separators. List entries start at 200001, filter bar entries
' start at 100001, and no two members share a value.
Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The handler receives the GUID_Daten key of one record and a flag that says whether the
    ''' receiver may allow editing.
    ''' </summary>
    Public Delegate Sub ShowLiteraturBeobachtungEventHandler(ByVal GUID_Daten As String, ByVal CanEdit As Boolean)
    Public Delegate Sub ShowOrtEventHandler(ByVal GUID_Ort As String)
    ''' <summary>
    ''' The info text is the only argument that a wait bar handler receives.
    ''' </summary>
    Public Delegate Sub ShowWaitBarEventHandler(ByVal InfoText As String)

    ''' <summary>
    ''' The enum is private, so only code in the parts of this partial class can use these IDs. Its
    ''' Integer base means each member converts directly to and from a plain number. Unused values
    ''' such as 200008 to 200014 belong to no member. A new entry may take one of them but must not
    ''' reuse a value that is already assigned.
    ''' </summary>
    Private Enum eMenu As Integer
        cCMenu_List_SetFilter_Seperator = 200001
        cCMenu_List_SetFilter = 200002
        cCMenu_List_CopyValue = 200003
        cCMenu_List_ShowEingabe = 200004
        cCMenu_List_ShowGroup = 200005
        cCMenu_List_ShowAddIn = 200006
        cCMenu_List_SetBookMarks = 200007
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
        ''' <summary>
        ''' The parent entry and its On/Off children use consecutive values. The filter and export
        ''' groups that follow repeat this parent-then-children pattern.
        ''' </summary>
        cCMenu_List_EditLockStatus = 200031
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

        ''' <summary>
        ''' The cloud group is not contiguous, because SyncOff is 200063 and not 200052 to 200054.
        ''' Code must not treat a numeric range as the set of a group's members.
        ''' </summary>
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

        ''' <summary>
        ''' The XML export entry and the generic Export entry are 200061 and 200062, which is far
        ''' from ExportXLSX at 200040.
        ''' </summary>
        cCMenu_List_ExportXML = 200061

        cCMenu_List_Export = 200062

        cCMenu_List_EditCloud_SyncOff = 200063

        cCMenu_List_EditFlagDataValid = 200064
        cCMenu_List_EditFlagDataValid_DataValid = 200065
        cCMenu_List_EditFlagDataValid_KorrekturDataValid = 200066
        cCMenu_List_EditFlagDataValid_DruckstatusValid = 200067
        cCMenu_List_EditFlagDataValid_All = 200068
        cCMenu_List_EditFlagDataValid_DoWork = 200069
        ''' <summary>
        ''' Separators have IDs of their own, as here at 200070 and 200071, so they can be addressed
        ''' like any other entry.
        ''' </summary>
        cCMenu_List_EditFlagDataValid_All_Seperator = 200070
        cCMenu_List_EditFlagDataValid_DoWork_Seperator = 200071

        cCMenu_List_EditGruppenbeobachtung = 200072
        cCMenu_List_EditGruppenbeobachtung_Gruppe = 200073
        cCMenu_List_EditGruppenbeobachtung_Einzelbeobachtung = 200074

        cCMenu_List_CopyKeyValues = 200075
        cCMenu_List_CopyKeyValues_GUID_Daten = 200076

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

#Region "XRSF Menü"
        ''' <summary>
        ''' Filter bar IDs start at 100001, in a range kept apart from the list entries at 200001
        ''' and above. The values 100005 and 100009 belong to no member.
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
        ''' The FontSize parent has a higher value than its Small, Medium and Large children, so
        ''' sorting by ID does not put the parent first.
        ''' </summary>
        cCMenu_FilterBar_FontSize = 100015

        cCMenu_FilterBar_ShowFilter = 100016
        cCMenu_FilterBar_KIPrompt = 100017
        cCMenu_FilterBar_KIPromptSeperator = 100018
#End Region

    End Enum

End Class
