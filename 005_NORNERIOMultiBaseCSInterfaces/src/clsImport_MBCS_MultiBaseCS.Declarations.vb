' Holds the state, settings, events and per-table bookkeeping of an import engine that brings
' records from a dataset, an open database or online storage into the application's database.
' Helper objects and table definitions are created on first use and cached, so Application must be
' set before any of them is touched. Keys found in the source are gathered per table in GUIDs, and
' SplittGUIDs sorts them against the target into insert, update and locked lists. Insert, update,
' skip and delete counts, along with info and change items, are kept per table in dictionaries
' whose entries appear the first time a table is touched. A module supplies the fixed list of
' tables to work through.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

''' <summary>
''' Written in the rebuild (declared nowhere): the declaration part of the MultiBaseCS import engine, from its
''' callers (clsImport, frmAssiImportMBCS) and the engine's own files: its settings, state, events, the key lists
''' per table and the counters the dispatcher logs.
''' </summary>
Partial Public Class clsImport_MBCS_MultiBaseCS

    Public Event ShowMsgBox_Error As ShowMsgBox_ErrorEventHandler
    Public Event ShowMsgBox_Info As ShowMsgBox_InfoEventHandler
    Public Event WorkDone As WorkDoneEventHandler

    ''' <summary>
    ''' The lazily created helpers below read this value on their first access, so it has to be
    ''' assigned before any import work starts.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _Application
        End Get
        Set(value As clsApplication)
            _Application = value
        End Set
    End Property

    Public Property Properties As New clsImport_MBCS_MultiBaseCS_Properties
    Public Property ShowProgress As Boolean = True
    ''' <summary>
    ''' SplittGUIDs checks this value for CancelQuestioned between queries and stops early when it
    ''' finds it.
    ''' </summary>
    Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' The value is trimmed on assignment, so it must not be Nothing. Assigning "  a.mdb "
            ' stores "a.mdb".
            _FileName = value.Trim
        End Set
    End Property

    Public Property GUID_User As String
        Get
            Return _GUID_User
        End Get
        Set(value As String)
            _GUID_User = value
        End Set
    End Property

    Public Property GUID_Import As String
        Get
            Return _GUID_Import
        End Get
        Set(value As String)
            _GUID_Import = value
        End Set
    End Property

    Public ReadOnly Property ImportErrors As List(Of clsLogItem)
        Get
            Return _ImportErrors
        End Get
    End Property

    Public ReadOnly Property Informations As List(Of String)
        Get
            Return _Informations
        End Get
    End Property

    Public ReadOnly Property Counter_Inserted(oTable As clsTables.eTables) As Integer
        Get
            ' A table that was never counted gives 0, and reading it adds no entry to the
            ' dictionary.
            Return If(_Counter_Inserted.ContainsKey(oTable), _Counter_Inserted(oTable), 0)
        End Get
    End Property

    Public ReadOnly Property Counter_Updated(oTable As clsTables.eTables) As Integer
        Get
            Return If(_Counter_Updated.ContainsKey(oTable), _Counter_Updated(oTable), 0)
        End Get
    End Property

    ''' <summary>Where the data come from: a dataset in memory (file or storage loaded), an open database, or the online storage.</summary>
    Private ReadOnly Property ImportType As eImportType
        Get
            ' The checks run in a fixed order, so the first source found wins. If both a dataset
            ' and a database are set, the import type is Dataset. With none set and an empty
            ' storage ID, the result is Unbekannt.
            If Properties.Dataset IsNot Nothing Then Return eImportType.Dataset
            If Properties.DataBase IsNot Nothing Then Return eImportType.DataBase
            If Properties.MBCSStorage_ID_Storage <> "" Then Return eImportType.Online
            Return eImportType.Unbekannt
        End Get
    End Property

    Private ReadOnly Property Functions As BaseClasses.clsFunctions
        Get
            ' The functions object is fetched once from Application and reused. A later change of
            ' Application does not refresh it.
            If _Func Is Nothing Then _Func = Application.NetObjects.Functions
            Return _Func
        End Get
    End Property

    Private ReadOnly Property Storage As clsStorage
        Get
            If _Storage Is Nothing Then _Storage = New clsStorage
            Return _Storage
        End Get
    End Property

    Private ReadOnly Property BatBaseFunctions As clsBatBaseFunctions
        Get
            ' The helper is built with the Application current at first access and kept from then
            ' on.
            If _BatBaseFunctions Is Nothing Then _BatBaseFunctions = New clsBatBaseFunctions(Application)
            Return _BatBaseFunctions
        End Get
    End Property

    Private ReadOnly Property BirdBaseFunctions As clsBirdBaseFunctions
        Get
            If _BirdBaseFunctions Is Nothing Then _BirdBaseFunctions = New clsBirdBaseFunctions(Application)
            Return _BirdBaseFunctions
        End Get
    End Property

    Private ReadOnly _TableDefinitions As New Dictionary(Of clsTables.eTables, clsTable)

    ''' <summary>The definition (name, key fields, fields) of a table of the program's schema.</summary>
    Default Friend ReadOnly Property Item(oTable As clsTables.eTables) As clsTable
        Get
            ' A definition is built the first time a table is asked for and reused after that, so
            ' every caller shares one clsTable instance per table.
            If Not _TableDefinitions.ContainsKey(oTable) Then _TableDefinitions(oTable) = New clsTable(oTable)
            Return _TableDefinitions(oTable)
        End Get
    End Property

    ''' <summary>The open connection of the source database (database imports).</summary>
    Private ReadOnly Property Cnn As Object
        Get
            ' This only has meaning for database imports, because it dereferences
            ' Properties.DataBase without checking it.
            Return Properties.DataBase.OLEDBConnection
        End Get
    End Property

    ''' <summary>The bulk form of the insert: the rows go in as multi-row inserts.</summary>
    Private Function InsertDataset_Insert_Bulk(oTable As clsTables.eTables, oDataTable As DataTable, UseProgressSteps As Boolean, DeleteExistingRows As Boolean) As Boolean
        ' This passes True in the bulk position and forwards the other arguments unchanged.
        Return InsertDataset_Insert(oTable, oDataTable, True, UseProgressSteps, DeleteExistingRows)
    End Function

    Private Shared Function GetCollection(List As Dictionary(Of clsTables.eTables, clsGUIDCollection), oTable As clsTables.eTables, App As clsApplication) As clsGUIDCollection
        ' A missing table gets a new empty collection, so the GUID properties never hand back
        ' Nothing and callers can add to the result directly.
        If Not List.ContainsKey(oTable) Then List(oTable) = New clsGUIDCollection(App)
        Return List(oTable)
    End Function

    ''' <summary>The keys of the records of a table found in the source.</summary>
    Private Property GUIDs(oTable As clsTables.eTables) As clsGUIDCollection
        Get
            Return GetCollection(_GUIDs, oTable, Application)
        End Get
        Set(value As clsGUIDCollection)
            ' The setter replaces the whole collection for the table instead of merging into it.
            ' SplittGUIDs relies on this to publish fresh lists.
            _GUIDs(oTable) = value
        End Set
    End Property

    Private Property GUIDs_Insert(oTable As clsTables.eTables) As clsGUIDCollection
        Get
            Return GetCollection(_GUIDs_Insert, oTable, Application)
        End Get
        Set(value As clsGUIDCollection)
            _GUIDs_Insert(oTable) = value
        End Set
    End Property

    Private Property GUIDs_Update(oTable As clsTables.eTables) As clsGUIDCollection
        Get
            Return GetCollection(_GUIDs_Update, oTable, Application)
        End Get
        Set(value As clsGUIDCollection)
            _GUIDs_Update(oTable) = value
        End Set
    End Property

    Private Property GUIDs_Locked(oTable As clsTables.eTables) As clsGUIDCollection
        Get
            Return GetCollection(_GUIDs_Locked, oTable, Application)
        End Get
        Set(value As clsGUIDCollection)
            _GUIDs_Locked(oTable) = value
        End Set
    End Property

    Private Shared Sub AddCount(List As Dictionary(Of clsTables.eTables, Integer), oTable As clsTables.eTables, Count As Integer)
        ' Counts add up per table. A first call with 5 stores 5, and a second call with 3 makes it
        ' 8.
        List(oTable) = If(List.ContainsKey(oTable), List(oTable), 0) + Count
    End Sub

    Private Sub Counter_Inserted_Add(oTable As clsTables.eTables, Count As Integer)
        AddCount(_Counter_Inserted, oTable, Count)
    End Sub

    Private Sub Counter_Updated_Add(oTable As clsTables.eTables, Count As Integer)
        AddCount(_Counter_Updated, oTable, Count)
    End Sub

    Private Sub Counter_Skipped_Update_Add(oTable As clsTables.eTables, Count As Integer)
        AddCount(_Counter_Skipped_Update, oTable, Count)
    End Sub

    Private Sub Counter_Deleted_Add(oTable As clsTables.eTables, Count As Integer)
        AddCount(_Counter_Deleted, oTable, Count)
    End Sub

    Private Sub InfoItems_Add(oTable As clsTables.eTables, KeyFieldValue As String, Caption As String, Modus As String, Info As String)
        ' The list for a table is created on its first item, so tables with no notes have no entry
        ' at all.
        If Not _InfoItems.ContainsKey(oTable) Then _InfoItems(oTable) = New List(Of clsDataRowInfoItem)
        _InfoItems(oTable).Add(New clsDataRowInfoItem(oTable, KeyFieldValue, Caption, Modus, Info))
    End Sub

    Private Sub ChangedItems_Add(oTable As clsTables.eTables, Item As clsDataRowChangeItem)
        If Not _ChangedItems.ContainsKey(oTable) Then _ChangedItems(oTable) = New List(Of clsDataRowChangeItem)
        _ChangedItems(oTable).Add(Item)
    End Sub

    ''' <summary>Changed records of a data area switched off for updates are noted as skipped.</summary>
    Private Sub AddInfo_Skipped_Update(oTable As clsTables.eTables, oGUIDs As clsGUIDCollection)
        ' One info item is written per key, marked "Update", with an empty caption.
        For i As Integer = 0 To oGUIDs.Count - 1
            InfoItems_Add(oTable, oGUIDs(i), "", "Update", "Übersprungen: Bereich nicht zur Aktualisierung gewählt")
        Next
    End Sub

    ''' <summary>
    ''' Splits the keys found in the source into those new to the target (insert) and those it already holds
    ''' (update); of the latter, those locked in tblLockStatus are noted as locked.
    ''' </summary>
    Private Function SplittGUIDs(oTable As clsTables.eTables) As Boolean
        Dim Source = GUIDs(oTable)
        Dim Insert As New clsGUIDCollection(Application), Update As New clsGUIDCollection(Application), Locked As New clsGUIDCollection(Application)
        ' Both sets ignore case, and every key on both sides goes through FormatGUID_Std. Keys
        ' that differ only in spelling or format therefore still match.
        Dim Existing As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim LockedItems As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim KeyField = Item(oTable).GUIDFieldName
        ' If the table has no key field, no query runs, Existing stays empty and every source key
        ' is classed as an insert.
        If KeyField.Trim <> "" Then
            ' Each query string from the source collection is placed as-is inside an IN list, so
            ' it must already be a valid comma-separated value list for SQL.
            For Each Query As String In Source.Querys
                ' Cancelling returns False before the three result lists are assigned, which
                ' leaves the earlier insert, update and locked lists unchanged.
                If WorkState = clsEnums.eImportState.CancelQuestioned Then Return False
                For Each Row As DataRow In Application.Database.GetDataset("SELECT " & KeyField & " AS GUID_Item FROM " & Item(oTable).TableName & " WHERE " & KeyField & " IN (" & Query & ")").Tables(0).Rows
                    Existing.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Row(0).ToString))
                Next
                ' Only lock entries with ID_LockType above 0 count. Lock status is looked up for
                ' every queried key, but it only takes effect for keys that already exist.
                For Each Row As DataRow In Application.Database.GetDataset("SELECT GUID_Item AS GUID_Item FROM tblLockStatus WHERE ID_LockType > 0 AND GUID_Item IN (" & Query & ")").Tables(0).Rows
                    LockedItems.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Row(0).ToString))
                Next
            Next
        End If
        ' The outputs keep the source's own spelling of each key, while the comparison uses the
        ' normalised form.
        For i As Integer = 0 To Source.Count - 1
            Dim Key = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Source(i))
            If Existing.Contains(Key) Then
                Update.AddWithoutCheck(Source(i))
                ' Locked keys stay in Update as well, so Locked is always a subset of Update and
                ' never overlaps Insert.
                If LockedItems.Contains(Key) Then Locked.AddWithoutCheck(Source(i))
            Else
                Insert.AddWithoutCheck(Source(i))
            End If
        Next
        ' All three lists are swapped in together only after a full pass, so no partial result is
        ' ever published.
        GUIDs_Insert(oTable) = Insert
        GUIDs_Update(oTable) = Update
        GUIDs_Locked(oTable) = Locked
        Return True
    End Function

End Class

''' <summary>Written in the rebuild (declared nowhere): the tables the MBCS import works through, in the order their keys depend on each other.</summary>
Friend Module mdlImportMBCSWorkTables

    ''' <summary>
    ''' The Functions argument is never read. Each call returns a new list in the same fixed order,
    ''' so callers may change their copy without affecting others.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Function GetImportWorkTables(Functions As BaseClasses.clsFunctions) As List(Of clsTables.eTables)
        Return New List(Of clsTables.eTables) From {
            clsTables.eTables.tblFFHBewertung, clsTables.eTables.tblFFHLRTBewertung, clsTables.eTables.tblDaten,
            clsTables.eTables.tblAufnahme, clsTables.eTables.tblHerkunft, clsTables.eTables.tblGeometrie,
            clsTables.eTables.tblRegionen, clsTables.eTables.tblAtlas, clsTables.eTables.tblSammlung,
            clsTables.eTables.tblBeobachter, clsTables.eTables.tblLiteratur, clsTables.eTables.tblFiles,
            clsTables.eTables.tblRinge, clsTables.eTables.tblRingserien, clsTables.eTables.tblDeletedRecords,
            clsTables.eTables.tblTrash}
    End Function

End Module
