' Applies rows downloaded from a cloud store to the local database, one table at a time, deciding
' per row whether to insert, update or delete by looking the row's GUID up locally.
' DownloadDataFromCloudCompleted handles main tables. For each row it switches the item's lock in
' tblLockStatus off, builds the INSERT, UPDATE or DELETE, writes byte-array columns afterwards
' through UpdateGeometry and UpdateUserBinaryValue, moves observations into or out of the trash,
' and then puts the saved lock type back. DownloadDataFromCloudDependentCompleted handles child
' tables: it gathers the distinct parent GUIDs, deletes every child row of those parents and then
' writes the downloaded children back, optionally inside its own transaction. Both methods build
' SQL text column by column against a one-row probe of the local table, report outcomes only
' through events, and return False when a statement fails.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsCloudTables
Imports NORNERIO.MultiBaseCS.Tables

''' <summary>
''' Keeps no state between calls except the application reference and the switch properties. One
''' instance can therefore process several tables in turn, as long as the switches set before each
''' call suit that table.
''' </summary>
Public Class clsCloudFunctions

#Region "Member"

  ''' <summary>
  ''' Application context that supplies the connection, the current transaction, the Access helper
  ''' functions and the lock registry. Only the constructor sets it, and every database call in the
  ''' class goes through it.
  ''' </summary>
  Private _App As clsApplication = Nothing

#End Region

#Region "Events"

  ''' <summary>
  ''' Raised once per call with the table name and the number of downloaded rows, before any row is
  ''' touched.
  ''' </summary>
  Public Event LogDetail(ByVal LogText As String)
  ''' <summary>
  ''' Carries the exception text, a code for the failing stage and, where there is one, the SQL text
  ''' in DebugInfo. Codes used here: 0 for the helper functions; -1 for an unreadable byte column
  ''' while inserting, after which the row goes on; -2 for a failed insert, an unreadable byte
  ''' column while updating, or a failed dependent write; -4 for a failed update; -5 for the trash
  ''' step; -6 for the schema probe or a failed delete; -7 for row classification; -8 for the lock
  ''' restore; -9 for clearing dependent rows.
  ''' </summary>
  Public Event LogError(ByVal ErrorMessage As String, ByVal ErrorNumber As Integer, ByVal ErrorSource As String, ByVal DebugInfo As String)
  ''' <summary>
  ''' InsertItem, UpdateItem and DeleteItem are raised with the row's GUID once the statements for
  ''' that row have succeeded. Only DownloadDataFromCloudCompleted raises these per-item events; the
  ''' dependent method raises none of them.
  ''' </summary>
  Public Event InsertItem(ByVal nTable As eCloudTables, ByVal GUID_Item As String)
  Public Event UpdateItem(ByVal nTable As eCloudTables, ByVal GUID_Item As String)
  Public Event DeleteItem(ByVal nTable As eCloudTables, ByVal GUID_Item As String)
  ''' <summary>
  ''' Raised instead of writing when the item is locked and CanDisableLockStatus is False. Nothing
  ''' from that row is applied.
  ''' </summary>
  Public Event LockedItem(ByVal nTable As eCloudTables, ByVal GUID_Item As String)
  ''' <summary>
  ''' Raised when an existing row is not updated because its table's Changed flag is off. Inserts
  ''' and deletes are not gated by those flags.
  ''' </summary>
  Public Event SkipUpdateItem(ByVal nTable As eCloudTables, ByVal GUID_Item As String)
  ''' <summary>
  ''' Raised when a row flagged as deleted is left untouched because DoDeleteData is False. For
  ''' tblDaten this also covers rows flagged as trashed.
  ''' </summary>
  Public Event DeletedItem(ByVal nTable As eCloudTables, ByVal GUID_Item As String)

#End Region

#Region "Properties"

  ''' <summary>
  ''' The nine Changed flags gate only the update of rows that already exist locally. When a table's
  ''' flag is False, such a row is skipped with SkipUpdateItem and its lock is restored. The mapping
  ''' is by table: Regionen to tblRegionen, Aufnahmen to tblAufnahme, Atlas to tblAtlas, Beobachter
  ''' to tblBeobachter, Herkunft to tblHerkunft, Literatur to tblLiteratur and Sammlung to
  ''' tblSammlung.
  ''' </summary>
  Public Property ChangedRegionen As Boolean = True
  Public Property ChangedAufnahmen As Boolean = True
  Public Property ChangedAtlas As Boolean = True
  Public Property ChangedBeobachter As Boolean = True
  ''' <summary>
  ''' Gates updates of tblDaten rows.
  ''' </summary>
  Public Property ChangedBeobachtungen As Boolean = True
  Public Property ChangedHerkunft As Boolean = True
  Public Property ChangedLiteratur As Boolean = True
  ''' <summary>
  ''' Gates updates of tblGeometrie rows.
  ''' </summary>
  Public Property ChangedOrte As Boolean = True
  Public Property ChangedSammlung As Boolean = True

  ''' <summary>
  ''' Passed to every DCount, DMax, DLookup, Execute and binary update call of the Access helper.
  ''' The schema probes, SkipSwitchedOffLocks and GetIDFromGUID run through GetDataset or
  ''' ExecuteScalar, which do not receive it.
  ''' </summary>
  Public Property CommandTimeOut As Integer = 300
  ''' <summary>
  ''' When False, rows flagged as deleted are reported through DeletedItem and not applied. tblDaten
  ''' rows flagged as trashed are neither written nor moved, and the trash step after a tblDaten
  ''' write is skipped. When True, deleted rows are removed locally. Only the main download method
  ''' reads this switch.
  ''' </summary>
  Public Property DoDeleteData As Boolean = True
  ''' <summary>
  ''' When True, the main method sets Flag_Service to 1 on every row it inserts or updates. When
  ''' False, the column is left out of the statement, so an insert gets whatever the table supplies
  ''' and an update keeps the local value. The dependent method copies Flag_Service like any other
  ''' column.
  ''' </summary>
  Public Property SetFlagServiceDownload As Boolean = True
  ''' <summary>
  ''' When True, the main method fills Date_Service_Download from the downloaded Date_Service on
  ''' insert and update. A delete then also records Date_Service as ticks in tblParameter under the
  ''' table's ID_Parameter. When False, neither happens.
  ''' </summary>
  Public Property SetDateServiceDownload As Boolean = True
  ''' <summary>
  ''' When True, inserts and updates in the main method set Flag_LastImport to 1. The dependent
  ''' method always leaves that column out.
  ''' </summary>
  Public Property SetFlagLastImport As Boolean = False

  ''' <summary>
  ''' Decides what goes into GUID_Import. In Sync mode the downloaded value is kept. In Import mode,
  ''' inserts are stamped with GUID_Import (tblImporte keeps its own value) and updates keep the
  ''' local value. Any other mode leaves the column out.
  ''' </summary>
  Public Property CloudWorkModus As clsEnums.eCloudWorkModus = clsEnums.eCloudWorkModus.Sync
  ''' <summary>
  ''' Written through FormatGUID into the GUID_Import column of rows inserted in Import mode, for
  ''' every table except tblImporte.
  ''' </summary>
  Public Property GUID_Import As String = ""
  ''' <summary>
  ''' When True, a locked item's type in tblLockStatus is saved to ID_LockType_Tmp, set to 0 for the
  ''' write and copied back afterwards. When False, the main method skips locked items with
  ''' LockedItem, while the dependent method writes without touching tblLockStatus.
  ''' </summary>
  Public Property CanDisableLockStatus As Boolean = True
  ''' <summary>
  ''' Decides GUID_User for tables other than tblUser. When True, the downloaded owner is kept. When
  ''' False, inserts take the current application user and updates leave the local owner unchanged.
  ''' </summary>
  Public Property CanSyncUser As Boolean = False

#End Region

#Region "Internal Properties (Friend)"

  ''' <summary>
  ''' Returns the same object as _App. It is read here only to get the current user's GUID for
  ''' inserted rows.
  ''' </summary>
  Private ReadOnly Property Application As clsApplication
    Get
      Return _App
    End Get
  End Property

#End Region

#Region "Private Functions"

  ''' <summary>
  ''' True when tblDeletedRecords has any row whose GUID_DR equals the given GUID. Such records are
  ''' treated as deleted even when the download does not flag them. Opens the connection first if it
  ''' is closed, and counts inside the current transaction.
  ''' </summary>
  Private Function IsGUIDDatenDeleted(ByVal GUID_Daten As String) As Boolean
    If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                    "*",
                                    "tblDeletedRecords",
                                    "GUID_DR=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection),
                                    CommandTimeOut,
                                    _App.Database.OLEDBTransaction) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' Turns a numeric value into SQL text with a dot as decimal separator, after checking that the
  ''' text parses invariantly. The result is the replaced string, not a reformatted number: 3,5
  ''' becomes 3.5 and 1e3 stays 1e3. A value that does not parse raises FormatException, which the
  ''' callers' handlers log. Examples are the empty text of DBNull, or 1.234,5, which turns into
  ''' 1.234.5.
  ''' </summary>
  Private Function FormatNumericValue(ByVal Value As Object) As String
    ' Value.ToString follows the current culture, so under a culture with a decimal comma a Double
    ' prints with a comma. Replacing the comma gives the dot that SQL literals need.
    Dim strNumber As String = Value.ToString.Replace(",", ".")
    Dim dblNumber As Double

    If Not Double.TryParse(strNumber, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, dblNumber) Then
      Throw New FormatException("Ungültiger Zahlenwert: " & strNumber)
    End If

    Return strNumber
  End Function

  ''' <summary>
  ''' Returns the highest value of IDFieldName over the whole table. Callers add 1 to get the next
  ''' local ID, so a maximum of 41 gives 42. A failure is logged and also yields 0, so the caller
  ''' then uses ID 1.
  ''' </summary>
  Private Function GetMaxID(ByVal TableName As String, ByVal IDFieldName As String) As Integer
    Try
      If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

      ' NZ maps a NULL maximum, as from an empty table, to 0.
      Return Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection,
                                                               IDFieldName,
                                                               TableName,
                                                               "",
                                                               CommandTimeOut,
                                                               _App.Database.OLEDBTransaction), 0)
    Catch ex As Exception
      RaiseEvent LogError(ex.Message, 0, "GetMaxID", "")
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Looks up the integer ID of the row whose GUID column equals GUID. A blank GUID returns 0
  ''' without a query. A NULL result goes through NZ to 0, and an error is logged and returns 0.
  ''' Callers write that 0 straight into ID_Daten.
  ''' </summary>
  Private Function GetIDFromGUID(ByVal TableName As String,
                                 ByVal GUIDFieldName As String,
                                 ByVal GUID As String,
                                 ByVal IDFieldName As String) As Integer
    Try

      ' Because of Trim, a GUID made only of spaces also counts as blank.
      If GUID.Trim = "" Then Return 0

      If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

      ' Table and column names are concatenated exactly as given; only the GUID value goes through
      ' FormatGUID.
      Dim strQuery As String = "SELECT " & IDFieldName & " FROM " & TableName & " WHERE " & GUIDFieldName & " = " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection)

      Return Standard.Components.clsGlobalFunctions.NZ(_App.Database.ExecuteScalar(strQuery), 0)
    Catch ex As Exception
      RaiseEvent LogError(ex.Message, 0, "GetIDFromGUID", "")
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Copies the saved lock type of GUID_Item back from ID_LockType_Tmp.
  ''' </summary>
  Private Sub RestoreLockStatus(ByVal GUID_Item As String)
    ' Copies without any condition on the values, so every tblLockStatus row of the item gets
    ' whatever ID_LockType_Tmp holds. Used on the paths that skip a row after its lock was set to
    ' 0.
    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item=" & clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
  End Sub

  ''' <summary>
  ''' Of the tblLockStatus rows that match Condition, those whose lock is switched off
  ''' (ID_LockType 0, the type kept in ID_LockType_Tmp), as " AND NOT GUID_Item IN (...)"; "" when
  ''' there is none. Asked before locks are cleared for a write and added to the statement that
  ''' puts the types back, it keeps a switched-off lock off and its type kept.
  ''' </summary>
  Private Function SkipSwitchedOffLocks(ByVal Condition As String) As String
    ' Condition is wrapped in parentheses so that an OR inside it cannot bind with the ANDs that
    ' follow.
    Dim sList As New System.Text.StringBuilder
    For Each oRow As DataRow In _App.Database.GetDataset("SELECT GUID_Item FROM tblLockStatus WHERE (" & Condition & ") AND ID_LockType = 0 AND ID_LockType_Tmp > 0").Tables(0).Rows
      If sList.Length > 0 Then sList.Append(",")
      sList.Append(Standard.Components.clsGlobalFunctions.FormatGUID(oRow("GUID_Item").ToString, _App.Database.OLEDBConnection))
    Next
    If sList.Length = 0 Then Return ""
    ' The leading space and AND let the caller append the result directly after an existing WHERE
    ' clause. With two matches the text reads AND NOT GUID_Item IN (a,b), where a and b are the
    ' GUIDs as FormatGUID formats them.
    Return " AND NOT GUID_Item IN (" & sList.ToString & ")"
  End Function

#End Region

#Region "Public Functions"

  ''' <summary>
  ''' Only stores the application reference; no query runs until a method is called.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    _App = Application
  End Sub

  ''' <summary>
  ''' Writes the WKB bytes into tblGeometrie for the row with GUID_Ort; the caller does this after
  ''' the row's statement has run. An empty or Nothing GUID counts as failure. A Nothing array
  ''' counts as success because there is nothing to write. Otherwise success means the helper
  ''' returned a value above 0. Exceptions are logged and return False.
  ''' </summary>
  Public Function UpdateGeometry(ByVal GUID_Ort As String, ByVal WKB As Byte()) As Boolean
    Dim lID As Integer = 0

    Try
      If GUID_Ort = "" Then Return False
      If WKB Is Nothing Then Return True

      If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

      ' The byte array goes to UpdateTableBinaryItem as a value instead of being formatted into
      ' SQL text. That is why the download method keeps these columns out of its generated
      ' statements.
      lID = _App.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection,
                                                         "tblGeometrie",
                                                         "WKB",
                                                         WKB,
                                                         "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection),
                                                         CommandTimeOut,
                                                         _App.Database.OLEDBTransaction,
                                                         "")

      ' A helper result of 0 counts as failure, and the download method then turns that failure
      ' into an exception for the row.
      If lID > 0 Then Return True

      Return False
    Catch ex As Exception
      RaiseEvent LogError(ex.Message, 0, "UpdateGeometry", "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Same pattern as UpdateGeometry, for one named byte column of the tblUser row with GUID_User.
  ''' An empty GUID or a Nothing field name fails. A Nothing array succeeds without a write. Any
  ''' other case succeeds only when the helper returns above 0. The empty-GUID test comes first, so
  ''' even a call with no bytes fails when no GUID was read from the row.
  ''' </summary>
  Public Function UpdateUserBinaryValue(ByVal GUID_User As String, ByVal FieldName As String, ByVal oItem As Byte()) As Boolean
    Try
      Dim lID As Integer

      If GUID_User = "" Then Return False
      If FieldName Is Nothing Then Return False
      If oItem Is Nothing Then Return True
      If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

      lID = _App.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection,
                                                         "tblUser",
                                                         FieldName,
                                                         oItem,
                                                         "GUID_User=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_User, _App.Database.OLEDBConnection),
                                                         CommandTimeOut,
                                                         _App.Database.OLEDBTransaction,
                                                         "")

      If lID > 0 Then Return True

      Return False
    Catch ex As Exception
      RaiseEvent LogError(ex.Message, 0, "UpdateUserBinaryValue", "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Applies one downloaded page of a main table. For each row it checks the lock, then the
  ''' deletion and trash flags. It then inserts when there is no local row, updates when there is
  ''' one, or deletes when the row is flagged as deleted and is either absent locally or in a table
  ''' without its own deletion flag. Byte columns are written after the statement, tblDaten rows are
  ''' moved into or out of the trash through clsBeobachtung, and a cleared lock is restored. The
  ''' downloaded ID of each inserted or updated row is added to oDatasetIDs.
  ''' </summary>
  Public Function DownloadDataFromCloudCompleted(ByVal oDataset As DataSet, ByRef oDatasetIDs As DataSet, ByVal CloudTable As clsCloudTable, ByVal MemoFields As List(Of String)) As Boolean
    Dim strQuery As String = ""
    Dim SourceTable As String
    Dim TargetTable As String
    Dim DeleteGUID As String

    ' Marker for a column value: any column still holding it after the Select Case is left out of
    ' the generated statement. A formatted value that happened to equal it would be dropped as
    ' well.
    Const DeleteMarker As String = "-#-#-#-#-"

    ' Cleared before the Nothing and empty checks, so the caller always gets an empty ID table
    ' back, even when there was nothing to apply. Clear removes the rows of every table but keeps
    ' the columns. Tables(0) must have a column named like the table's ID field, because rows are
    ' added to it by that name.
    oDatasetIDs.Clear()

    ' A Nothing dataset or an empty first table counts as success with nothing written.
    If oDataset Is Nothing Then Return True
    If oDataset.Tables(0).Rows.Count = 0 Then Return True

    Dim oBeobachtung As clsBeobachtung
    Dim oRowID As DataRow
    Dim StrFields As System.Text.StringBuilder
    Dim strValues As System.Text.StringBuilder
    Dim vSaveDate As Nullable(Of Date)
    Dim strKey As String
    Dim oWKB As Byte()
    Dim oUserGroup As Byte()
    Dim oUserPassword As Byte()
    Dim oUseLogin As Byte()
    Dim oImport As Byte()
    Dim oExport As Byte()
    Dim oExportMBCS As Byte()
    Dim oFFHMonitoring As Byte()
    Dim oMaxListe As Byte()
    Dim oNoIntern As Byte()
    Dim oOnlyProtect As Byte()
    Dim oChangePassword As Byte()
    Dim oCloudUser As Byte()
    Dim oSQLSelect As Byte()
    Dim oSQLUpdate As Byte()
    Dim oNoFalse As Byte()
    Dim oDisableUserSQL As Byte()
    Dim oDisableHerausgabe As Byte()
    Dim oHerkuenfte As Byte()
    Dim oUseHerkuenfte As Byte()
    Dim oEditKorrekturItems As Byte()
    Dim oItem As Byte()
    Dim strParentGUID As String
    Dim strGUID_User As String = ""
    Dim strValue As String
    Dim strField As String
    Dim oDatasetCheck As DataSet
    Dim lID As Integer
    Dim lCount As Integer
    Dim lID_Tmp As Integer
    Dim lNumFields As Integer
    Dim DoDeleteDS As Boolean
    Dim DoSkip As Boolean = False


    Try
      If Not oDataset.Tables(0) Is Nothing Then RaiseEvent LogDetail("DownloadData (" & CloudTable.TableName.ToString & ", ResultDS: " & oDataset.Tables(0).Rows.Count & ")")

      If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

      ' Probes the target table's schema with a one-row query in the dialect selected by the DBMS
      ' code: ROWNUM < 2, LIMIT 1, TOP (1) or TOP 1. Only oDatasetCheck's columns are ever
      ' written, so a downloaded column with no local counterpart is ignored. The local column
      ' types decide how each value is formatted.
      Select Case _App.Database.DBMS
        Case 3
          strQuery = "SELECT * FROM " & CloudTable.TableName & " WHERE ROWNUM < 2"

        Case 4
          strQuery = "SELECT * FROM " & CloudTable.TableName & " LIMIT 1"

        Case 7
          strQuery = "SELECT TOP (1) * FROM " & CloudTable.TableName

        Case Else
          strQuery = "SELECT TOP 1 * FROM " & CloudTable.TableName

      End Select

      ' A Nothing result is logged as -6 and ends the call before any row is touched.
      oDatasetCheck = _App.Database.GetDataset(strQuery)
      If oDatasetCheck Is Nothing Then
        RaiseEvent LogError("GetDataset hat Nothing zurückgegeben.", -6, "DownloadDataFromCloudCompleted", "Query: " & strQuery)
        Return False
      End If

    Catch ex As Exception
      RaiseEvent LogError(ex.Message, -6, "DownloadDataFromCloudCompleted", "Query: " & strQuery)
      Return False
    End Try

    ' True when the item was locked and its lock has been switched off for this row. The skip
    ' paths and the end of the loop restore the lock when CanDisableLockStatus is set.
    Dim DoUpdate As Boolean

    ' Rows are applied one by one in dataset order. A row that fails ends the whole call with
    ' False, and the rows before it stay written in the current transaction.
    For Each oRowDataset As DataRow In oDataset.Tables.Item(0).Rows
      Try

        'Variablen initialsieren

        strParentGUID = ""
        DeleteGUID = ""
        SourceTable = ""
        lID = 0

        ' The byte buffers are declared outside the loop, so they are reset for each row. Without
        ' the reset, bytes from an earlier row would be written into this row's tblUser or
        ' tblGeometrie fields.
        oWKB = Nothing
        oItem = Nothing

        oUserGroup = Nothing
        oUserPassword = Nothing
        oUseLogin = Nothing
        oImport = Nothing
        oExport = Nothing
        oExportMBCS = Nothing
        oFFHMonitoring = Nothing
        oMaxListe = Nothing
        oNoIntern = Nothing
        oOnlyProtect = Nothing
        oChangePassword = Nothing
        oCloudUser = Nothing
        oSQLSelect = Nothing
        oSQLUpdate = Nothing
        oNoFalse = Nothing
        oDisableUserSQL = Nothing
        oDisableHerausgabe = Nothing
        oHerkuenfte = Nothing
        oUseHerkuenfte = Nothing
        oEditKorrekturItems = Nothing

        ' TargetTable starts as the cloud table. Further down it is switched to tblTrash, but only
        ' for a tblDaten row that is found in the trash.
        TargetTable = CloudTable.TableName
        ' Despite its name, DeleteGUID holds the row's GUID on every path. It keys the lock
        ' handling, the events, the delete statements and the trash step.
        DeleteGUID = Standard.Components.clsGlobalFunctions.NZ(oRowDataset(CloudTable.GUID_FieldName).ToString, "")
        ' The downloaded ID, or 0 when NULL. This is the value recorded in oDatasetIDs, not the
        ' local ID that an insert assigns.
        lID = Standard.Components.clsGlobalFunctions.NZ(oRowDataset(CloudTable.ID_FieldName), 0)

        DoUpdate = False

        ' Rows of tblLockStatus itself are never treated as locked; for every other table the lock
        ' registry decides.
        If CloudTable.CloudTable <> eCloudTables.tblLockStatus Then DoUpdate = _App.NetObjects.LockItems.Item_Locked(DeleteGUID)

        If DoUpdate Then
          ' The copy runs only when the current type is above 0 and differs from the saved one, so
          ' a lock that is already switched off keeps the type saved in ID_LockType_Tmp. For
          ' example, type 2 with Tmp 0 becomes Tmp 2, while type 0 with Tmp 3 keeps Tmp 3.
          If CanDisableLockStatus Then
            'LockStatus auf tmp kopieren
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection) & " AND ID_LockType <> ID_LockType_Tmp AND ID_LockType > 0", CommandTimeOut, _App.Database.OLEDBTransaction, False)
            ' Sets every tblLockStatus row of the GUID to 0 for the rest of this row's processing.
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
          Else
            ' Without permission to switch locks off, a locked item is reported and its row is
            ' skipped entirely.
            RaiseEvent LockedItem(CloudTable.CloudTable, DeleteGUID)
            Continue For
          End If
        End If

        'Flag_Deleted in der Tabelle prüfen
        DoDeleteDS = False

        ' Works out, per table, the deletion state and the local presence of the row. lCount ends
        ' as the number of local matches, or as -1 to force the delete branch.
        Select Case CloudTable.CloudTable
          Case eCloudTables.tblDaten
            ' NZ turns NULL into 0, and the implicit conversion makes any non-zero flag True.
            DoDeleteDS = Standard.Components.clsGlobalFunctions.NZ(oRowDataset("Flag_Deleted"), 0)
            DoSkip = Standard.Components.clsGlobalFunctions.NZ(oRowDataset("Flag_Trash"), 0)

            ' A GUID listed in tblDeletedRecords is treated as deleted even when the download does
            ' not flag it, so the observation is not inserted again.
            If IsGUIDDatenDeleted(DeleteGUID) Then DoDeleteDS = True

            ' With deletions disabled, a deleted or trashed observation is neither written nor
            ' moved; its lock is restored and the loop goes on with the next row.
            If Not DoDeleteData Then
              If DoDeleteDS Then
                RaiseEvent DeletedItem(CloudTable.CloudTable, DeleteGUID)
                If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
                Continue For
              End If

              If DoSkip Then
                'gelöschte Datensätze werden nicht gelöscht und nicht überschrieben
                RaiseEvent DeletedItem(CloudTable.CloudTable, DeleteGUID)
                If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
                Continue For
              End If
            End If

            ' Looks in tblDaten first and only then in tblTrash. A hit in the trash redirects the
            ' update to tblTrash, so the row is updated where it is and only the trash step below
            ' moves it.
            lCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                   "*",
                                                   "tblDaten",
                                                   "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection),
                                                   CommandTimeOut,
                                                   _App.Database.OLEDBTransaction)


            If lCount = 0 Then
              lCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                     "*",
                                                     "tblTrash",
                                                     "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection),
                                                     CommandTimeOut,
                                                     _App.Database.OLEDBTransaction)

              If lCount > 0 Then TargetTable = "tblTrash"

            End If
          ' For tblDatenbankherkunft only presence is checked. Flag_Deleted is never read, so
          ' these rows are only ever inserted or updated.
          Case eCloudTables.tblDatenbankherkunft
            lCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                   CloudTable.GUID_FieldName,
                                                   CloudTable.TableName,
                                                  CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(CloudTable.GUID_FieldName).ToString(), _App.Database.OLEDBConnection),
                                                  CommandTimeOut, _App.Database.OLEDBTransaction)


          Case Else
            ' Counts on the GUID column of the downloaded row; DeleteGUID holds the same value,
            ' read through NZ.
            lCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                   CloudTable.GUID_FieldName,
                                                   CloudTable.TableName,
                                                   CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(CloudTable.GUID_FieldName).ToString(), _App.Database.OLEDBConnection),
                                                   CommandTimeOut, _App.Database.OLEDBTransaction)

            ' Flag_Deleted is read only when the downloaded table has that column; otherwise the
            ' row counts as not deleted.
            If oRowDataset.Table.Columns.Contains("Flag_Deleted") Then DoDeleteDS = Standard.Components.clsGlobalFunctions.NZ(oRowDataset("Flag_Deleted"), 0)

            ' A table with its own deletion flag (HasFlagDeleted) gets the flag written by a
            ' normal update. Only tables without one have an existing flagged row removed.
            If Not DoDeleteData AndAlso DoDeleteDS Then
              'gelöschte Datensätze werden nicht gelöscht
              RaiseEvent DeletedItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            ElseIf DoDeleteDS AndAlso Not CloudTable.HasFlagDeleted Then
              'Flag_Deleted wird überschrieben; am Ende den Datensatz löschen
              lCount = -1
            End If


        End Select

      Catch ex As Exception
        ' Any failure while classifying the row is logged as -7 and ends the call.
        RaiseEvent LogError(ex.Message, -7, "DownloadDataFromCloudCompleted", "")
        Return False
      End Try

      ' A deleted row with no local copy goes to the delete branch instead of being inserted. For
      ' example, Flag_Deleted = 1 with lCount = 0 gives lCount = -1, so only the delete statements
      ' and the Date_Service bookkeeping run.
      If DoDeleteDS AndAlso lCount = 0 Then lCount = -1

      ' No local row, so one INSERT is built from two builders, the column list and the value
      ' list, which are joined at the end.
      If lCount = 0 Then
        'Datensatz hinzufügen
        Try
          strQuery = ""
          StrFields = New System.Text.StringBuilder
          strValues = New System.Text.StringBuilder

          ' StrFields ends with the open column list, and strValues starts with the closing
          ' bracket and VALUES. Appending one to the other gives INSERT INTO T (A,B) VALUES
          ' (1,'x') for two columns A and B.
          StrFields.Append("INSERT INTO " & TargetTable & " (")
          strValues.Append(") VALUES (")
          lNumFields = 0

          ' Columns come from the local schema probe, so the statement only names columns that
          ' exist locally.
          For Each C As DataColumn In oDatasetCheck.Tables(0).Columns
            strValue = DeleteMarker
            strField = C.ColumnName

            ' Names are compared in upper case on both sides, so the casing of the local schema
            ' does not matter.
            Select Case C.ColumnName.ToUpper
              ' The cloud ID and these coordinate and geometry columns are never copied into the
              ' local row.
              Case "ID_Cloud".ToUpper, "xRef".ToUpper, "yRef".ToUpper, "sFeature".ToUpper, "UpdateRef".ToUpper, "Rechtswert".ToUpper, "Hochwert".ToUpper, "GEOM".ToUpper, "oGeometrie".ToUpper
                'Skip
                strValue = DeleteMarker

              Case "GUID_Import".ToUpper
                Select Case CloudWorkModus
                  Case clsEnums.eCloudWorkModus.Import
                    Select Case CloudTable.CloudTable
                      Case eCloudTables.tblImporte
                        strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                      Case Else
                        strValue = Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection)
                    End Select
                  Case clsEnums.eCloudWorkModus.Sync
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                End Select

              Case "GUID_User".ToUpper
                Select Case CloudTable.CloudTable
                  Case eCloudTables.tblUser
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                  Case Else
                    If CanSyncUser Then
                      strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                    Else
                      ' Reads the user through the Application property, so when CanSyncUser is
                      ' False inserted rows belong to whoever runs the download.
                      strValue = Standard.Components.clsGlobalFunctions.FormatGUID(Application.User.GUID_User, _App.Database.OLEDBConnection)
                    End If
                End Select

              Case "Flag_Service".ToUpper
                If SetFlagServiceDownload Then
                  strValue = "1"
                Else
                  strValue = DeleteMarker
                End If

              Case "Flag_LastImport".ToUpper
                If SetFlagLastImport Then
                  strValue = "1"
                Else
                  strValue = DeleteMarker
                End If

              ' Date_Service_Download is taken from the downloaded Date_Service column, so that
              ' column must be in the download whenever the local table has Date_Service_Download
              ' and the switch is on. A NULL source value gives NULL.
              Case "Date_Service_Download".ToUpper
                If Not SetDateServiceDownload Then
                  strValue = DeleteMarker
                Else
                  If Not oRowDataset("Date_Service") Is DBNull.Value Then
                    vSaveDate = oRowDataset("Date_Service")
                    strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, True)
                  Else
                    strValue = "NULL"
                  End If

                End If


              ' These validity flags are reset to 0 on every row this method writes, whatever the
              ' download holds; the update branch does the same.
              Case "Flag_DataValid".ToUpper, "Flag_KorrekturDataValid".ToUpper, "Flag_DruckstatusValid".ToUpper, "Flag_DownloadQuery".ToUpper
                strValue = "0"

              ' Anzahl is written only for tblDaten, tblLiteratur and tblHerkunft; for any other
              ' table the column is left out. For the first two it holds text: when IsNumber
              ' rejects Anzahl_Min, the downloaded Anzahl is quoted with single quotes doubled,
              ' otherwise NULL. So ca. 5 gives 'ca. 5', and O'x gives 'O''x'. tblHerkunft stores
              ' it as a number through FormatNumericValue.
              Case "Anzahl".ToUpper
                Select Case CloudTable.CloudTable
                  Case eCloudTables.tblDaten, eCloudTables.tblLiteratur
                    If Not IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRowDataset("Anzahl_Min"), "")) Then
                      'relevant und aufbereitete Feldinhalte sind mit bereits korrekten Hochkommata versehen
                      strValue = "'" & oRowDataset("Anzahl").ToString().Replace("'", "''") & "'"
                    Else
                      strValue = "NULL"
                    End If
                  Case eCloudTables.tblHerkunft
                    If oRowDataset(C.ColumnName) Is DBNull.Value Then
                      strValue = "NULL"
                    Else
                      strValue = FormatNumericValue(oRowDataset(C.ColumnName))
                    End If
                End Select

              ' The ID column gets a fresh local value, the current maximum plus one, so 41 gives
              ' 42. It is computed per row through the same transaction, and the assignment
              ' converts the integer to text.
              Case CloudTable.ID_FieldName.ToUpper
                lID_Tmp = GetMaxID(CloudTable.TableName, CloudTable.ID_FieldName) + 1
                strValue = lID_Tmp

              ' Date_Insert is the local time of the download, not the downloaded value. The
              ' update branch has no such case and copies Date_Insert from the download when
              ' present.
              Case "Date_Insert".ToUpper
                'strValue muss das Datumsformat der Zieldatenbank haben
                strValue = Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, True)

              Case "Date_Changed".ToUpper
                If Not oRowDataset("Date_Changed") Is DBNull.Value Then
                  'strValue muss das Datumsformat der Zieldatenbank haben
                  vSaveDate = oRowDataset("Date_Changed")
                  strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, True)
                Else
                  strValue = "NULL"
                End If

              ' Date_Service_Upload is filled from the downloaded Date_Changed, so both columns
              ' get the same timestamp.
              Case "Date_Service_Upload".ToUpper
                If Not oRowDataset("Date_Changed") Is DBNull.Value Then
                  'strValue muss das Datumsformat der Zieldatenbank haben
                  vSaveDate = oRowDataset("Date_Changed")
                  strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, True)
                Else
                  strValue = "NULL"
                End If

              ' For tblGeometrie the bytes and the parent GUID_Ort are only remembered here.
              ' strValue stays the marker, so WKB is not part of the INSERT and is written
              ' afterwards by UpdateGeometry. For other tables WKB is left out entirely.
              Case "WKB".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblGeometrie Then
                  Try
                    strParentGUID = oRowDataset("GUID_Ort").ToString()
                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oWKB = oRowDataset(C.ColumnName)


                  Catch ex As Exception
                    ' A read error is logged as -1 and does not stop the row; anything read before
                    ' the error stays set.
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "WKB")

                  End Try
                End If

              ' Each tblUser byte column is handled the same way: remember the user GUID and the
              ' bytes, keep the column out of the INSERT, and write it afterwards with
              ' UpdateUserBinaryValue. GUID_User is read in every one of these cases, so
              ' strGUID_User is set whichever of these columns the schema contains.
              Case "UserGroup".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUserGroup = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "UserGroup")
                  End Try
                End If

              Case "UserPassword".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUserPassword = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "UserPassword")
                  End Try
                End If

              Case "UseLogin".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUseLogin = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "UseLogin")
                  End Try
                End If

              Case "Import".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oImport = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "Import")
                  End Try
                End If

              Case "Export".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oExport = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "Export")
                  End Try
                End If

              Case "ExportMBCS".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oExportMBCS = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "ExportMBCS")
                  End Try
                End If

              Case "FFHMonitoring".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oFFHMonitoring = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "FFHMonitoring")
                  End Try
                End If

              Case "MaxListe".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oMaxListe = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "MaxListe")
                  End Try
                End If

              Case "NoIntern".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oNoIntern = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "NoIntern")
                  End Try
                End If

              Case "OnlyProtect".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oOnlyProtect = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "OnlyProtect")
                  End Try
                End If

              Case "ChangePassword".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oChangePassword = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "ChangePassword")
                  End Try
                End If

              Case "CloudUser".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oCloudUser = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "CloudUser")
                  End Try
                End If

              Case "SQLSelect".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oSQLSelect = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "SQLSelect")
                  End Try
                End If

              Case "SQLUpdate".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oSQLUpdate = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "SQLUpdate")
                  End Try
                End If

              Case "UseHerkuenfte".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUseHerkuenfte = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "UseHerkuenfte")
                  End Try
                End If

              Case "Herkuenfte".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oHerkuenfte = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "Herkuenfte")
                  End Try
                End If

              Case "NoFalse".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oNoFalse = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "NoFalse")
                  End Try
                End If

              Case "DisableUserSQL".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oDisableUserSQL = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "DisableUserSQL")
                  End Try
                End If

              Case "DisableHerausgabe".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oDisableHerausgabe = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "DisableHerausgabe")
                  End Try
                End If

              Case "EditKorrekturItems".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oEditKorrekturItems = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -1, "DownloadDataFromCloudCompleted", "EditKorrekturItems")
                  End Try
                End If

              ' General case. A local column missing from the download keeps the marker and is
              ' left out, so the insert gives it whatever the table supplies.
              Case Else
                If oDataset.Tables(0).Columns.Contains(C.ColumnName) Then
                  ' Any column whose name starts with GUID_ is formatted as a GUID before its type
                  ' is looked at. That includes NULL values, which reach FormatGUID as an empty
                  ' string.
                  If C.ColumnName.ToUpper.StartsWith("GUID_") Then
                    'guids sind immer ohne führende und abschließende Hochkommata in den Cloudtabellen
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                  Else
                    ' A NULL Boolean column is written as 0 rather than NULL; a NULL in any other
                    ' column is written as NULL.
                    If oRowDataset(C.ColumnName) Is DBNull.Value Then
                      'nicht definierte Felder müssen einen Wert erhalten
                      Select Case C.DataType.Name.ToLower
                        Case "Boolean".ToLower
                          strValue = 0
                        Case Else
                          strValue = "NULL"
                      End Select
                    Else
                      'strValue muss das Datumsformat der Zieldatenbank haben
                      Select Case C.DataType.Name.ToLower
                        ' The .NET type of the local column decides the format. Date types go
                        ' through FormatDate and integer and floating types through
                        ' FormatNumericValue. Boolean and Int16 go through FormatBoolean, and
                        ' everything else becomes a literal through FormatValue.
                        Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                          If Not oRowDataset(C.ColumnName) Is DBNull.Value Then
                            vSaveDate = oRowDataset(C.ColumnName)
                            strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, False)
                          Else
                            strValue = "NULL"
                          End If

                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                          strValue = FormatNumericValue(oRowDataset(C.ColumnName))

                        Case "Double".ToLower, "Single".ToLower, "Numeric".ToLower, "Decimal".ToLower
                          strValue = FormatNumericValue(oRowDataset(C.ColumnName))

                        Case "guid".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString, _App.Database.OLEDBConnection)

                        ' Int16 columns go through FormatBoolean like Boolean ones, so they are
                        ' treated as flags rather than as numbers.
                        Case "Boolean".ToLower, "Int16".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatBoolean(Standard.Components.clsGlobalFunctions.NZ(oRowDataset(C.ColumnName), 0), _App.Database.OLEDBConnection)

                        Case Else
                          ' FormatValue gets the DBMS and the Unicode flag of this table column,
                          ' and its result is the literal that the Oracle length check below
                          ' measures.
                          strValue = Standard.Components.clsGlobalFunctions.FormatValue(oRowDataset(C.ColumnName).ToString, True, False, "", _App.Database.DBMS, NORNERIO.MultiBaseCS.Tables.clsFunctions.IsUnicodeField(CloudTable.TableName, C.ColumnName))
                          If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle Then
                            ' Only for Oracle, a memo field whose formatted value exceeds 4000
                            ' characters is left out of the statement and handed to
                            ' OracleUpdateCLOB_Add instead. The raw text goes there with quotes
                            ' doubled, keyed by the GUID field. The length test is on strValue
                            ' after FormatValue, not on the raw text. MemoFields must hold
                            ' upper-case names.
                            If MemoFields.Contains(C.ColumnName.ToUpper) AndAlso strValue.Length > 4000 Then
                              strValue = DeleteMarker
                              _App.NetObjects.Functions.OracleUpdateCLOB_Add(CloudTable.TableName, C.ColumnName, oRowDataset(C.ColumnName).ToString().Replace("'", "''"), CloudTable.GUID_FieldName & " = " & Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oRowDataset(CloudTable.GUID_FieldName).ToString(), ""), _App.Database.OLEDBConnection))
                            End If
                          End If

                      End Select
                    End If
                  End If
                End If

            End Select

            ' Only non-marker values are appended. lNumFields decides whether a comma is needed,
            ' so the first kept column has none.
            If strValue <> DeleteMarker Then
              If lNumFields = 0 Then
                StrFields.Append(C.ColumnName)
                strValues.Append(strValue)
              Else
                StrFields.Append("," & C.ColumnName)
                strValues.Append("," & strValue)
              End If
              lNumFields = lNumFields + 1
            End If
          Next
          StrFields.Append(strValues.ToString & ")")

          strQuery = StrFields.ToString

          ' Runs in the application's current transaction. The byte columns follow only after
          ' this, because the binary helpers find the row by its GUID.
          _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strQuery, CommandTimeOut, _App.Database.OLEDBTransaction, False)

          ' Each write is the left operand of AndAlso, so it always runs and every byte column is
          ' attempted; a single False keeps BinaryOK False. A Nothing buffer counts as success, so
          ' a column the download lacked does not fail the row.
          Dim BinaryOK As Boolean = True
          Select Case CloudTable.CloudTable
            Case eCloudTables.tblGeometrie
              BinaryOK = UpdateGeometry(strParentGUID, oWKB)

            Case eCloudTables.tblUser
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UserGroup", oUserGroup) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UserPassword", oUserPassword) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UseLogin", oUseLogin) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "Export", oExport) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "ExportMBCS", oExportMBCS) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "Import", oImport) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "FFHMonitoring", oFFHMonitoring) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "MaxListe", oMaxListe) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "NoIntern", oNoIntern) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "OnlyProtect", oOnlyProtect) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "ChangePassword", oChangePassword) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "CloudUser", oCloudUser) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "SQLSelect", oSQLSelect) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "SQLUpdate", oSQLUpdate) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "NoFalse", oNoFalse) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "Herkuenfte", oHerkuenfte) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UseHerkuenfte", oUseHerkuenfte) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "DisableUserSQL", oDisableUserSQL) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "DisableHerausgabe", oDisableHerausgabe) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "EditKorrekturItems", oEditKorrekturItems) AndAlso BinaryOK
          End Select

          ' A failed byte write is turned into an exception, so the handler below logs it as -2
          ' with the INSERT text and ends the call.
          If Not BinaryOK Then Throw New Exception("Binärdaten konnten nicht geschrieben werden.")

          ' The ID table gets the downloaded ID in lID, not lID_Tmp, so the caller sees which
          ' cloud rows were handled.
          oRowID = oDatasetIDs.Tables(0).NewRow()

          oRowID(CloudTable.ID_FieldName) = lID
          oDatasetIDs.Tables(0).Rows.Add(oRowID)
          RaiseEvent InsertItem(CloudTable.CloudTable, DeleteGUID)

        Catch ex As Exception
          ' Any failure of the insert, including the byte pass, is logged with the SQL text and
          ' ends the call.
          RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "Query: " & strQuery)
          Return False
        End Try

      ElseIf lCount > 0 Then
        'Datensatz aktualisieren
        strQuery = ""
        ' The row exists locally, so the table's Changed flag can veto the update. Skipping here
        ' restores the lock and moves on without the trash step. Tables listed with an empty case,
        ' and any table not listed at all, are always updated.
        Select Case CloudTable.CloudTable
          Case eCloudTables.tblAtlas
            If Not ChangedAtlas Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblAufnahme
            If Not ChangedAufnahmen Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblDaten
            If Not ChangedBeobachtungen Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblGeometrie
            If Not ChangedOrte Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblBeobachter
            If Not ChangedBeobachter Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblSammlung
            If Not ChangedSammlung Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblHerkunft
            If Not ChangedHerkunft Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblLiteratur
            If Not ChangedLiteratur Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If
          Case eCloudTables.tblRegionen
            If Not ChangedRegionen Then
              RaiseEvent SkipUpdateItem(CloudTable.CloudTable, DeleteGUID)
              If CanDisableLockStatus AndAlso DoUpdate Then RestoreLockStatus(DeleteGUID)
              Continue For
            End If

          Case eCloudTables.tblDatenbankherkunft
            'Änderungen werden direkt entgegengenommen
          Case eCloudTables.tblFFHBewertung
          Case eCloudTables.tblFFHLRTBewertung
          Case eCloudTables.tblMonitoringDaten
          Case eCloudTables.tblMonitoringGebietsgruppenFlaechen
          Case eCloudTables.tblFiles

        End Select

        Try

          StrFields = New System.Text.StringBuilder

          ' The UPDATE targets TargetTable, so a tblDaten row found in tblTrash is updated where
          ' it lies.
          StrFields.Append("UPDATE " & TargetTable & " SET ")
          lNumFields = 0

          For Each C As DataColumn In oDatasetCheck.Tables(0).Columns
            strValue = DeleteMarker

            Select Case C.ColumnName.ToUpper
              ' Unlike the insert, the update never overwrites the GUID column, the ID column or
              ' Flag_Visible, so the local key, ID and visibility stay as they are.
              Case CloudTable.GUID_FieldName.ToUpper, "ID_Cloud".ToUpper, CloudTable.ID_FieldName.ToUpper, "Flag_Visible".ToUpper, "xRef".ToUpper, "yRef".ToUpper, "sFeature".ToUpper, "UpdateRef".ToUpper, "Rechtswert".ToUpper, "Hochwert".ToUpper, "GEOM".ToUpper, "oGeometrie".ToUpper
                'Skip
                strValue = DeleteMarker

              ' In Import mode an update keeps the local GUID_Import, except in tblImporte itself.
              Case "GUID_Import".ToUpper
                Select Case CloudWorkModus
                  Case clsEnums.eCloudWorkModus.Import
                    If CloudTable.CloudTable = eCloudTables.tblImporte Then
                      strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString, _App.Database.OLEDBConnection)
                    Else
                      strValue = DeleteMarker
                    End If
                  Case clsEnums.eCloudWorkModus.Sync
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString, _App.Database.OLEDBConnection)
                End Select

              Case "GUID_User".ToUpper
                Select Case CloudTable.CloudTable
                  Case eCloudTables.tblUser
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString, _App.Database.OLEDBConnection)
                  Case Else
                    If CanSyncUser Then
                      strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString, _App.Database.OLEDBConnection)
                    Else
                      strValue = DeleteMarker
                    End If
                End Select

              Case "Flag_Service".ToUpper
                If SetFlagServiceDownload Then
                  strValue = "1"
                Else
                  strValue = DeleteMarker
                End If

              Case "Flag_LastImport".ToUpper
                If SetFlagLastImport Then
                  strValue = "1"
                Else
                  strValue = DeleteMarker
                End If

              Case "Date_Service_Download".ToUpper
                If Not SetDateServiceDownload Then
                  strValue = DeleteMarker
                Else
                  If Not oRowDataset("Date_Service") Is DBNull.Value Then
                    vSaveDate = oRowDataset("Date_Service")
                    strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, True)
                  Else
                    strValue = "NULL"
                  End If

                End If


              Case "Flag_DataValid".ToUpper, "Flag_KorrekturDataValid".ToUpper, "Flag_DruckstatusValid".ToUpper, "Flag_DownloadQuery".ToUpper
                strValue = "0"

              Case "Anzahl".ToUpper
                Select Case CloudTable.CloudTable
                  Case eCloudTables.tblDaten, eCloudTables.tblLiteratur
                    If Not IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRowDataset("Anzahl_Min"), "")) Then
                      'relevant und aufbereitete Feldinhalte sind mit bereits korrekten Hochkommata versehen
                      strValue = "'" & oRowDataset("Anzahl").ToString().Replace("'", "''") & "'"
                    Else
                      strValue = "NULL"
                    End If
                  Case eCloudTables.tblHerkunft
                    If oRowDataset(C.ColumnName) Is DBNull.Value Then
                      strValue = "NULL"
                    Else
                      strValue = FormatNumericValue(oRowDataset(C.ColumnName))
                    End If
                End Select

              Case "Date_Changed".ToUpper
                'strValue muss das Datumsformat der Zieldatenbank haben
                If Not oRowDataset("Date_Changed") Is DBNull.Value Then
                  vSaveDate = oRowDataset("Date_Changed")

                  strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, True)
                Else
                  strValue = "NULL"
                End If

              Case "Date_Service_Upload".ToUpper
                If Not oRowDataset("Date_Changed") Is DBNull.Value Then
                  'strValue muss das Datumsformat der Zieldatenbank haben
                  vSaveDate = oRowDataset("Date_Changed")
                  strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, True)
                Else
                  strValue = "NULL"
                End If
              ' As in the insert, WKB and the tblUser byte columns are only buffered here and
              ' written after the UPDATE. Read errors are logged as -2 here and do not stop the
              ' row.
              Case "WKB".ToUpper

                If CloudTable.CloudTable = eCloudTables.tblGeometrie Then
                  Try
                    strParentGUID = oRowDataset("GUID_Ort").ToString()
                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oWKB = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "WKB")

                  End Try
                End If

              Case "UserGroup".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUserGroup = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "UserGroup")
                  End Try
                End If

              Case "UserPassword".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUserPassword = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "UserPassword")
                  End Try
                End If

              Case "UseLogin".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUseLogin = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "UseLogin")
                  End Try
                End If

              Case "Import".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oImport = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "Import")
                  End Try
                End If

              Case "Export".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oExport = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "Export")
                  End Try
                End If

              Case "ExportMBCS".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oExportMBCS = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "ExportMBCS")
                  End Try
                End If

              Case "FFHMonitoring".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oFFHMonitoring = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "FFHMonitoring")
                  End Try
                End If

              Case "MaxListe".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oMaxListe = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "MaxListe")
                  End Try
                End If

              Case "NoIntern".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oNoIntern = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "NoIntern")
                  End Try
                End If

              Case "OnlyProtect".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oOnlyProtect = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "OnlyProtect")
                  End Try
                End If

              Case "ChangePassword".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oChangePassword = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "ChangePassword")
                  End Try
                End If

              Case "CloudUser".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oCloudUser = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "CloudUser")
                  End Try
                End If

              Case "SQLSelect".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oSQLSelect = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "SQLSelect")
                  End Try
                End If

              Case "SQLUpdate".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oSQLUpdate = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "SQLUpdate")
                  End Try
                End If

              Case "UseHerkuenfte".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oUseHerkuenfte = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "UseHerkuenfte")
                  End Try
                End If

              Case "Herkuenfte".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oHerkuenfte = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "Herkuenfte")
                  End Try
                End If

              Case "NoFalse".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oNoFalse = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "NoFalse")
                  End Try
                End If

              Case "DisableUserSQL".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oDisableUserSQL = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "DisableUserSQL")
                  End Try
                End If

              Case "DisableHerausgabe".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oDisableHerausgabe = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "DisableHerausgabe")
                  End Try
                End If

              Case "EditKorrekturItems".ToUpper
                If CloudTable.CloudTable = eCloudTables.tblUser Then
                  Try
                    strGUID_User = oRowDataset("GUID_User").ToString()

                    If Not oRowDataset(C.ColumnName) Is DBNull.Value Then oEditKorrekturItems = oRowDataset(C.ColumnName)

                  Catch ex As Exception
                    RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudCompleted", "EditKorrekturItems")
                  End Try
                End If

              ' General case, as in the insert. Date_Insert has no case of its own here, so an
              ' update copies it from the download when the download has it.
              Case Else
                If oDataset.Tables(0).Columns.Contains(C.ColumnName) Then
                  If C.ColumnName.ToUpper.StartsWith("GUID_") Then
                    'guids sind immer ohne führende und abschließende Hochkommata in den Cloudtabellen
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                  Else
                    If oRowDataset(C.ColumnName) Is DBNull.Value Then
                      'nicht definierte Felder müssen einen Wert erhalten
                      Select Case C.DataType.Name.ToLower
                        Case "Boolean".ToLower
                          strValue = 0
                        Case Else
                          strValue = "NULL"
                      End Select
                    Else
                      'strValue muss das Datumsformat der Zieldatenbank haben
                      Select Case C.DataType.Name.ToLower
                        Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                          If Not oRowDataset(C.ColumnName) Is DBNull.Value Then
                            vSaveDate = oRowDataset(C.ColumnName)
                            strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, False)
                          Else
                            strValue = "NULL"
                          End If

                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                          strValue = FormatNumericValue(oRowDataset(C.ColumnName))

                        Case "Double".ToLower, "Single".ToLower, "Numeric".ToLower, "Decimal".ToLower
                          strValue = FormatNumericValue(oRowDataset(C.ColumnName))

                        Case "guid".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRowDataset(C.ColumnName).ToString, _App.Database.OLEDBConnection)

                        Case "Boolean".ToLower, "Int16".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatBoolean(Standard.Components.clsGlobalFunctions.NZ(oRowDataset(C.ColumnName), 0), _App.Database.OLEDBConnection)

                        Case Else
                          strValue = Standard.Components.clsGlobalFunctions.FormatValue(oRowDataset(C.ColumnName).ToString, True, False, "", _App.Database.DBMS, NORNERIO.MultiBaseCS.Tables.clsFunctions.IsUnicodeField(CloudTable.TableName, C.ColumnName))

                          'Befindet sich das Memofeld in der Liste von memofeldern, die im Update selbst nicht berücksichtigt werden können, wird nur geprüft, ob der bearbeitete String länger als 4000 Zeichen ist.

                          If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle Then
                            If MemoFields.Contains(C.ColumnName.ToUpper) AndAlso strValue.Length > 4000 Then
                              strValue = DeleteMarker
                              _App.NetObjects.Functions.OracleUpdateCLOB_Add(CloudTable.TableName, C.ColumnName, oRowDataset(C.ColumnName).ToString().Replace("'", "''"), CloudTable.GUID_FieldName & " = " & Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oRowDataset(CloudTable.GUID_FieldName).ToString(), ""), _App.Database.OLEDBConnection))
                            End If
                          End If
                      End Select
                    End If
                  End If

                Else
                  ' A column the download lacks is left out, so the update keeps its local value.
                  strValue = DeleteMarker
                End If

            End Select

            If strValue <> DeleteMarker Then
              If lNumFields = 0 Then
                StrFields.Append(C.ColumnName & "=" & strValue)
              Else
                StrFields.Append("," & C.ColumnName & "=" & strValue)
              End If

              lNumFields = lNumFields + 1
            End If
          Next

          ' strValue is reused for the row's GUID, which keys the WHERE clause on the table's GUID
          ' column.
          strValue = Standard.Components.clsGlobalFunctions.NZ(oRowDataset(CloudTable.GUID_FieldName).ToString, "")

          StrFields.Append(" WHERE " & CloudTable.GUID_FieldName & " = " & Standard.Components.clsGlobalFunctions.FormatGUID(strValue, _App.Database.OLEDBConnection))

          strQuery = StrFields.ToString

          _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strQuery, CommandTimeOut, _App.Database.OLEDBTransaction, False)

          ' The same byte pass as after the insert, and each write is still attempted. Herkuenfte
          ' and UseHerkuenfte are written in the opposite order to the insert.
          Dim BinaryOK As Boolean = True
          Select Case CloudTable.CloudTable
            Case eCloudTables.tblGeometrie
              BinaryOK = UpdateGeometry(strParentGUID, oWKB)

            Case eCloudTables.tblUser
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UserGroup", oUserGroup) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UserPassword", oUserPassword) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UseLogin", oUseLogin) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "Export", oExport) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "ExportMBCS", oExportMBCS) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "Import", oImport) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "FFHMonitoring", oFFHMonitoring) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "MaxListe", oMaxListe) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "NoIntern", oNoIntern) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "OnlyProtect", oOnlyProtect) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "ChangePassword", oChangePassword) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "CloudUser", oCloudUser) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "SQLSelect", oSQLSelect) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "SQLUpdate", oSQLUpdate) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "NoFalse", oNoFalse) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "UseHerkuenfte", oUseHerkuenfte) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "Herkuenfte", oHerkuenfte) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "DisableUserSQL", oDisableUserSQL) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "DisableHerausgabe", oDisableHerausgabe) AndAlso BinaryOK
              BinaryOK = UpdateUserBinaryValue(strGUID_User, "EditKorrekturItems", oEditKorrekturItems) AndAlso BinaryOK
          End Select

          If Not BinaryOK Then Throw New Exception("Binärdaten konnten nicht geschrieben werden.")

          ' Updated rows are recorded in oDatasetIDs with their downloaded ID, just like inserted
          ' ones.
          oRowID = oDatasetIDs.Tables(0).NewRow()

          oRowID(CloudTable.ID_FieldName) = lID
          oDatasetIDs.Tables(0).Rows.Add(oRowID)
          RaiseEvent UpdateItem(CloudTable.CloudTable, DeleteGUID)
        Catch ex As Exception
          ' Any failure of the update or its byte pass is logged as -4 with the SQL text and ends
          ' the call.
          RaiseEvent LogError(ex.Message, -4, "DownloadDataFromCloudCompleted", "Query: " & strQuery)
          Return False
        End Try

      Else
        If Not DoDeleteData Then Continue For
        'Datensatz löschen
        Try
          ' Delete branch, reached only for a row flagged as deleted. Tables with child rows
          ' delete those first, all keyed on the table's GUID column. tblFFHLRTBewertung removes
          ' its tblFFHLRTBewertungArten rows, and tblGeometrie removes six detail tables. tblDaten
          ' deletes both its live row and any copy in tblTrash.
          Select Case CloudTable.CloudTable
            Case eCloudTables.tblFFHBewertung
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHBewertung WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
            Case eCloudTables.tblFFHLRTBewertung
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertung WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)

            Case eCloudTables.tblDaten
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDaten WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblTrash WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)

            Case eCloudTables.tblGeometrie
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieDetails WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieOrtstypen WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieShapeData WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieTimeLine WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieJournal WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieRegionMapping WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrie WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
            Case Else
              ' Other tables delete from TargetTable, which for them is always the cloud table
              ' itself.
              _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM " & TargetTable & " WHERE " & CloudTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)


          End Select

          ' After a delete, the row's Date_Service is kept in tblParameter as a DateTime tick
          ' count in Wert, under the table's ID_Parameter. The time is thus recorded even though
          ' the row itself is gone. This only happens when the local table has a
          ' Date_Service_Download column.
          If SetDateServiceDownload Then
            For Each oCol As DataColumn In oDatasetCheck.Tables(0).Columns
              Select Case oCol.ColumnName.ToUpper
                Case "Date_Service_Download".ToUpper
                  If Not oRowDataset("Date_Service") Is DBNull.Value Then
                    vSaveDate = oRowDataset("Date_Service")

                    strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, False)

                    strKey = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wert", "tblParameter", "ID_Parameter=" & CloudTable.ID_Parameter, CommandTimeOut, _App.Database.OLEDBTransaction), "")

                    ' A stored value that IsNumber accepts is only replaced by a later time.
                    ' Stored 150 with row ticks 200 becomes 200, while row ticks 100 leave 150.
                    ' When IsNumber rejects the stored value, a new parameter row is inserted.
                    If IsNumber(strKey) Then
                      If vSaveDate.Value.Ticks > CLng(strKey) Then
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblParameter SET Wert='" & vSaveDate.Value.Ticks & "' WHERE ID_Parameter=" & CloudTable.ID_Parameter, CommandTimeOut, _App.Database.OLEDBTransaction, False)
                      End If
                    Else
                      _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblParameter (ID_Parameter,Parameter,Wert) VALUES (" & CloudTable.ID_Parameter & ",'Date_Service_Download','" & vSaveDate.Value.Ticks & "')", CommandTimeOut, _App.Database.OLEDBTransaction, False)
                    End If

                  End If
              End Select
            Next
          End If

        Catch ex As Exception
          ' Failures of the delete statements or of the tblParameter bookkeeping are logged as -6
          ' and end the call.
          RaiseEvent LogError(ex.Message, -6, "DownloadDataFromCloudCompleted", "")
          Return False
        End Try

        ' DeleteGUID is cleared after the event, so the tblDaten trash step below does not act on
        ' the row that was just removed.
        RaiseEvent DeleteItem(CloudTable.CloudTable, DeleteGUID)
        DeleteGUID = ""
      End If

      ' Trash step, only for tblDaten and only when deletions are on. According to the deletion
      ' and trash flags of the download, the row written above is deleted, moved into the trash or
      ' taken back out of it through clsBeobachtung.
      Try
        Select Case CloudTable.CloudTable
          Case eCloudTables.tblDaten
            If Not Standard.Components.clsGlobalFunctions.GUID_Empty(DeleteGUID) AndAlso DoDeleteData Then
              'Löschen aus den Zusatztabellen -> nur wenn DoDeleteData = True!
              If DoDeleteDS Then
                'Daten gelöscht
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                 "*",
                                                 "tblDaten",
                                                 "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection),
                                                 CommandTimeOut, _App.Database.OLEDBTransaction, False) > 0 Then
                  ' A deleted observation is removed through clsBeobachtung, whether it sits in
                  ' tblDaten or in tblTrash. The row has already been written above.
                  oBeobachtung = New clsBeobachtung(_App, DeleteGUID)
                  oBeobachtung.Delete(True)
                ElseIf _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False) > 0 Then
                  oBeobachtung = New clsBeobachtung(_App, DeleteGUID)
                  oBeobachtung.Delete(True)
                End If
              ElseIf DoSkip Then
                'Mülleimer
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                 "*",
                                                 "tblDaten",
                                                 "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection),
                                                 CommandTimeOut, _App.Database.OLEDBTransaction, False) > 0 Then
                  ' A trashed observation still in tblDaten gets Flag_Trash set and is stored
                  ' through clsBeobachtung; one already in tblTrash is left as it was updated.
                  oBeobachtung = New clsBeobachtung(_App, DeleteGUID)
                  oBeobachtung.Flag_Trash = True
                  oBeobachtung.Store(True)
                End If
              Else
                'Wiederherstellen
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                 "*",
                                                 "tblTrash",
                                                 "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection),
                                                 CommandTimeOut, _App.Database.OLEDBTransaction, False) > 0 Then
                  ' An observation that is neither deleted nor trashed but sits in tblTrash gets
                  ' Flag_Trash cleared and is stored through clsBeobachtung.
                  oBeobachtung = New clsBeobachtung(_App, DeleteGUID)
                  oBeobachtung.Flag_Trash = False
                  oBeobachtung.Store(True)
                End If

              End If
            End If
        End Select
      Catch ex As Exception
        ' Failures of the trash step are logged as -5 and end the call.
        RaiseEvent LogError(ex.Message, -5, "DownloadDataFromCloudCompleted", "")
        Return False
      End Try

      ' Puts back the lock saved at the start of the row, after all writes including the trash
      ' step.
      If CanDisableLockStatus AndAlso DoUpdate Then
        'LockStatus zurücksetzen
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(DeleteGUID, _App.Database.OLEDBConnection), CommandTimeOut, _App.Database.OLEDBTransaction, False)
      End If

    Next

    Return True
  End Function

  ''' <summary>
  ''' Applies one downloaded page of a dependent table in three passes. First it gathers the
  ''' distinct parent GUIDs whose parent exists locally; children of observations also need the
  ''' observation not to be listed in tblDeletedRecords. Then, optionally in its own transaction, it
  ''' switches the parents' locks off and deletes every existing child of those parents. Last it
  ''' writes each downloaded row, commits, and restores the locks except those that were already
  ''' switched off. When IsUseInternTransactions is False, all statements run in the caller's
  ''' transaction.
  ''' </summary>
  Public Function DownloadDataFromCloudDependentCompleted(ByVal oDataset As DataSet, ByVal CloudDependentTable As clsCloudDependentTable, ByVal MemoFields As List(Of String), ByVal IsUseInternTransactions As Boolean) As Boolean
    Dim oDatasetCheck As DataSet
    Dim strQuery As String
    Dim strGUIDListDaten As New System.Text.StringBuilder
    Dim GUID_DatenList As New List(Of String)
    Dim lID As Integer
    Dim SourceTable As String = ""
    Dim TargetTable As String = ""
    Dim GUID_Daten As String = ""
    Dim vSaveDate As Nullable(Of Date)
    Dim strValue As String
    Dim strField As String
    Dim strDaten As String = ""
    ' Filled by SkipSwitchedOffLocks before the locks are cleared, and appended to the final
    ' restore.
    Dim sKeepOff As String = ""

    Const DeleteMarker As String = "-#-#-#-#-"

    If oDataset Is Nothing Then Return True
    If oDataset.Tables(0).Rows.Count = 0 Then Return True

    Try
      If Not oDataset.Tables(0) Is Nothing Then RaiseEvent LogDetail("DownloadData (" & CloudDependentTable.TableName.ToString & ", ResultDS: " & oDataset.Tables(0).Rows.Count & ")")

      If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

      ' Same one-row schema probe as in the main method; only the local columns of the dependent
      ' table are written.
      Select Case _App.Database.DBMS
        Case 3
          strQuery = "SELECT * FROM " & CloudDependentTable.TableName & " WHERE ROWNUM < 2"

        Case 4
          strQuery = "SELECT * FROM " & CloudDependentTable.TableName & " LIMIT 1"

        Case 7
          strQuery = "SELECT TOP (1) * FROM " & CloudDependentTable.TableName

        Case Else
          strQuery = "SELECT TOP 1 * FROM " & CloudDependentTable.TableName

      End Select

      oDatasetCheck = _App.Database.GetDataset(strQuery)
      If oDatasetCheck Is Nothing Then
        RaiseEvent LogError("GetDataset hat Nothing zurückgegeben.", -6, "DownloadDataFromCloudDependentCompleted", "Query: " & strQuery)
        Return False
      End If

    Catch ex As Exception
      RaiseEvent LogError(ex.Message, -6, "DownloadDataFromCloudDependentCompleted", "")
      Return False
    End Try


    Try
      ' First pass: it only collects parent GUIDs, and nothing is written yet.
      For Each oRow As DataRow In oDataset.Tables(0).Rows

        ' SourceTable is the dependent table itself. A blank name skips every row, so the GUID
        ' list stays empty and the call returns True without writing.
        SourceTable = CloudDependentTable.TableName

        If SourceTable.Trim = "" Then Continue For

        'Nur CloudTable, Parent_Table:=tblDaten; tblDatenbankherkunft
        TargetTable = CloudDependentTable.Parent_TableName

        ' The parent GUID comes from GUID_ParentBeobachter for tblBeobachterMapping, and from the
        ' configured parent GUID column otherwise.
        Select Case CloudDependentTable.CloudDependentTable
          Case clsCloudTables.eCloudDependentTables.tblBeobachterMapping
            GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_ParentBeobachter").ToString, "")
          Case Else
            GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(oRow(CloudDependentTable.Parent_GUID_FieldName).ToString, "")
        End Select

        ' Children of observations are kept only when the observation is not listed in
        ' tblDeletedRecords and exists in tblDaten or tblTrash. Children of other parents are kept
        ' only when the parent row exists in Parent_TableName.
        Select Case CloudDependentTable.CloudDependentTable
          Case clsCloudTables.eCloudDependentTables.tblDatenBeobachter, clsCloudTables.eCloudDependentTables.tblDatenFiles, clsCloudTables.eCloudDependentTables.tblRingnummerHistory, clsCloudTables.eCloudDependentTables.tblDatenAnzahl
            'nur weiter verfolgen, wenn der Datensatz nicht gelöscht wurde oder sich noch im Archiv befindet
            If IsGUIDDatenDeleted(GUID_Daten) Then Continue For

            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                             "*",
                                             "tblTrash",
                                             "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection),
                                             CommandTimeOut, _App.Database.OLEDBTransaction) = 0 AndAlso
               _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                             "GUID_Daten",
                                             "tblDaten",
                                             "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection),
                                             CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
              Continue For
            End If
          Case Else

            'Suche Eltern
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                             "*",
                                             TargetTable,
                                             CloudDependentTable.Parent_GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection),
                                             CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
              'ungültige Zuweisung; Eltern nicht vorhanden: Skip
              Continue For
            End If
        End Select


        ' Blank parents are dropped. The GUID is formatted before the duplicate test, so
        ' duplicates are caught in formatted form: rows with parents A, A and B give a list of
        ' two.
        If GUID_Daten.Trim = "" Then Continue For
        GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection)

        'Nur eine GUID hinzufügen
        If GUID_DatenList.Contains(GUID_Daten) Then Continue For

        GUID_DatenList.Add(GUID_Daten)
      Next

      ' Joins the formatted GUIDs in upper case with commas. This IN list keys the lock updates,
      ' the delete of existing children and the final restore.
      For Each strGUID As String In GUID_DatenList
        If strGUIDListDaten.Length > 0 Then
          strGUIDListDaten.Append(",")
        End If
        strGUIDListDaten.Append(strGUID.ToUpper)

      Next

    Catch ex As Exception
      RaiseEvent LogError(ex.Message, -7, "DownloadDataFromCloudDependentCompleted", "Tabelle: " & CloudDependentTable.TableName)
      Return False
    End Try

    ' With no valid parent nothing at all is written, not even rows whose own key exists locally.
    ' The parent checks above only shape this list; the loop below writes every downloaded row.
    If GUID_DatenList.Count = 0 Then Return True

    ' With IsUseInternTransactions, the transaction opens here. It is rolled back at the first
    ' failure or committed after the last row.
    If IsUseInternTransactions Then _App.Database.BeginTransaction()

    'Daten löschen

    Try
      ' Unlike the main method, locked parents are not skipped when CanDisableLockStatus is False;
      ' the children are written without touching tblLockStatus.
      If CanDisableLockStatus Then
        'LockStatus auf tmp kopieren
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE GUID_Item IN (" & strGUIDListDaten.ToString & ")" & " AND ID_LockType <> ID_LockType_Tmp AND ID_LockType > 0", CommandTimeOut, _App.Database.OLEDBTransaction, False)
        ' A parent whose lock is switched off (type 0, kept in ID_LockType_Tmp) stays off: the
        ' restore after the commit leaves it out.
        sKeepOff = SkipSwitchedOffLocks("GUID_Item IN (" & strGUIDListDaten.ToString & ")")
        ' Setting the types to 0 must come after SkipSwitchedOffLocks. Once every listed parent
        ' has type 0, each parent whose type was just saved in ID_LockType_Tmp would also look
        ' switched off and be kept off.
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item IN (" & strGUIDListDaten.ToString & ")", CommandTimeOut, _App.Database.OLEDBTransaction, False)
      End If

      ' Every existing child of the listed parents is deleted before the download is written. A
      ' child missing from the download therefore no longer exists locally for those parents.
      ' tblBeobachterMapping is keyed on GUID_ParentBeobachter.
      Select Case CloudDependentTable.CloudDependentTable
        Case clsCloudTables.eCloudDependentTables.tblBeobachterMapping
          _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblBeobachterMapping WHERE GUID_ParentBeobachter IN (" & strGUIDListDaten.ToString & ")", CommandTimeOut, _App.Database.OLEDBTransaction, False)
        Case Else
          _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM " & CloudDependentTable.TableName & " WHERE " & CloudDependentTable.Parent_GUID_FieldName & " IN (" & strGUIDListDaten.ToString & ")", CommandTimeOut, _App.Database.OLEDBTransaction, False)
      End Select

    Catch ex As Exception
      RaiseEvent LogError(ex.Message, -9, "DownloadDataFromCloudDependentCompleted", "")
      ' A failure rolls back only a transaction this method opened; when the caller's transaction
      ' is in use, the rollback is left to the caller.
      If IsUseInternTransactions AndAlso _App.Database.HasTransaction Then _App.Database.RollbackTransaction()
      Return False
    End Try

    ' Second pass over the same rows. Each row is inserted, or, for most tables, updated when its
    ' key still exists after the delete.
    For Each oRow As DataRow In oDataset.Tables(0).Rows
      Try

        Select Case CloudDependentTable.CloudDependentTable
          ' For tblFFHLRTBewertungArten and tblGeometrieOrtstypen the key is the parent GUID plus
          ' a numeric type ID. A row whose key still exists is skipped, not updated.
          Case clsCloudTables.eCloudDependentTables.tblFFHLRTBewertungArten
            'wurde bereits gelöscht
            lID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                "*",
                                                CloudDependentTable.TableName,
                                                "GUID_Bewertung=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRow("GUID_Bewertung").ToString(), _App.Database.OLEDBConnection) & " AND ID_LRTArt=" & FormatNumericValue(oRow("ID_LRTArt")),
                                                CommandTimeOut, _App.Database.OLEDBTransaction)
            If lID > 0 Then Continue For
          Case clsCloudTables.eCloudDependentTables.tblGeometrieOrtstypen
            'wurde bereits gelöscht
            lID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                "*",
                                                CloudDependentTable.TableName,
                                                "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRow("GUID_Ort").ToString(), _App.Database.OLEDBConnection) & " AND ID_Ortstyp=" & FormatNumericValue(oRow("ID_Ortstyp")),
                                                CommandTimeOut, _App.Database.OLEDBTransaction)
            If lID > 0 Then Continue For
          Case Else
            ' Other tables are matched on their GUID column, or on their ID column when the GUID
            ' field name is blank. The same condition is kept in strDaten as the key for the
            ' Oracle CLOB writes.
            If CloudDependentTable.GUID_FieldName.Trim <> "" Then
              lID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                  "*",
                                                  CloudDependentTable.TableName,
                                                  CloudDependentTable.GUID_FieldName.Trim & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRow(CloudDependentTable.GUID_FieldName).ToString(), _App.Database.OLEDBConnection),
                                                  CommandTimeOut, _App.Database.OLEDBTransaction)
              strDaten = CloudDependentTable.GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRow(CloudDependentTable.GUID_FieldName).ToString(), _App.Database.OLEDBConnection)
            Else
              lID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                  "*",
                                                  CloudDependentTable.TableName,
                                                  CloudDependentTable.ID_FieldName.Trim & "=" & FormatNumericValue(oRow(CloudDependentTable.ID_FieldName)),
                                                  CommandTimeOut, _App.Database.OLEDBTransaction)
              strDaten = CloudDependentTable.ID_FieldName & "=" & FormatNumericValue(oRow(CloudDependentTable.ID_FieldName))
            End If

        End Select

        Dim strQueryMain As New System.Text.StringBuilder

        ' lID holds the number of matches, and 0 means insert; inside the insert the variable is
        ' then reused for the new ID.
        If lID = 0 Then
          Dim strValues As New System.Text.StringBuilder

          ' Rows are inserted into the dependent table, using the same two-builder scheme as the
          ' main method.
          strQueryMain.Append("INSERT INTO " & SourceTable & " (")
          strValues.Append(") VALUES (")
          Dim lNumFields As Integer = 0

          For Each C As DataColumn In oDatasetCheck.Tables(0).Columns
            strValue = DeleteMarker
            strField = C.ColumnName

            Select Case C.ColumnName.ToUpper

              ' Flag_LastImport is always left out here, whatever SetFlagLastImport says.
              ' Flag_Service, the validity flags and the date columns have no special case and are
              ' copied from the download like any other column.
              Case "ID_Cloud".ToUpper, "Flag_LastImport".ToUpper, "xRef".ToUpper, "yRef".ToUpper, "sFeature".ToUpper, "UpdateRef".ToUpper, "Rechtswert".ToUpper, "Hochwert".ToUpper, "GEOM".ToUpper, "oGeometrie".ToUpper
                'Skip
                strValue = DeleteMarker

              ' New local ID: the current maximum plus one, so 41 gives 42.
              Case CloudDependentTable.ID_FieldName.ToUpper
                lID = GetMaxID(CloudDependentTable.TableName, CloudDependentTable.ID_FieldName) + 1
                strValue = lID

              ' ID_Daten is not copied but looked up in Parent_TableName from the row's parent
              ' GUID. A blank parent GUID or a failed lookup gives 0.
              Case "ID_Daten".ToUpper
                strValue = GetIDFromGUID(TargetTable, "GUID_Daten", clsGlobalFunctions.NZ(oRow(CloudDependentTable.Parent_GUID_FieldName).ToString, ""), "ID_Daten")

              Case Else
                ' General case, formatted exactly as in the main method; a local column missing
                ' from the download is left out.
                If oDataset.Tables(0).Columns.Contains(C.ColumnName) Then
                  If C.ColumnName.ToUpper.StartsWith("GUID_") Then
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRow(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                  Else
                    If oRow(C.ColumnName) Is DBNull.Value Then
                      'nicht definierte Felder müssen einen Wert erhalten
                      Select Case C.DataType.Name.ToLower
                        Case "Boolean".ToLower
                          strValue = 0
                        Case Else
                          strValue = "NULL"
                      End Select
                    Else
                      'strValue muss das Datumsformat der Zieldatenbank haben
                      Select Case C.DataType.Name.ToLower
                        Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                          If Not oRow(C.ColumnName) Is DBNull.Value Then
                            vSaveDate = oRow(C.ColumnName)
                            strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, False)
                          Else
                            strValue = "NULL"
                          End If

                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                          strValue = FormatNumericValue(oRow(C.ColumnName))

                        Case "Double".ToLower, "Single".ToLower, "Numeric".ToLower, "Decimal".ToLower
                          strValue = FormatNumericValue(oRow(C.ColumnName))

                        Case "guid".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRow(C.ColumnName).ToString, _App.Database.OLEDBConnection)

                        Case "Boolean".ToLower, "Int16".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatBoolean(Standard.Components.clsGlobalFunctions.NZ(oRow(C.ColumnName), 0), _App.Database.OLEDBConnection)

                        Case Else
                          strValue = Standard.Components.clsGlobalFunctions.FormatValue(oRow(C.ColumnName).ToString, True, False, "", _App.Database.DBMS, NORNERIO.MultiBaseCS.Tables.clsFunctions.IsUnicodeField(CloudDependentTable.TableName, C.ColumnName))

                          'Befindet sich das Memofeld in der Liste von memofeldern, die im Update selbst nicht berücksichtigt werden können, wird nur geprüft, ob der bearbeitete String länger als 4000 Zeichen ist.

                          If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle Then
                            If MemoFields.Contains(C.ColumnName.ToUpper) AndAlso strValue.Length > 4000 Then
                              strValue = DeleteMarker
                              ' The CLOB write is keyed by strDaten, the condition chosen in the
                              ' existence check above.
                              _App.NetObjects.Functions.OracleUpdateCLOB_Add(CloudDependentTable.TableName, C.ColumnName, oRow(C.ColumnName).ToString().Replace("'", "''"), strDaten)
                            End If
                          End If
                      End Select
                    End If
                  End If
                End If

            End Select

            If strValue <> DeleteMarker Then
              If lNumFields = 0 Then
                strQueryMain.Append(C.ColumnName)
                strValues.Append(strValue)
              Else
                strQueryMain.Append("," & C.ColumnName)
                strValues.Append("," & strValue)
              End If
              lNumFields = lNumFields + 1
            End If
          Next
          strQueryMain.Append(strValues.ToString & ")")

        Else
          ' Updates go to the dependent table. They leave the ID column alone and look ID_Daten up
          ' again from the parent.
          strQueryMain.Append("UPDATE " & CloudDependentTable.TableName & " SET ")
          Dim lNumFields As Integer = 0

          For Each C As DataColumn In oDatasetCheck.Tables(0).Columns
            strValue = DeleteMarker
            strField = C.ColumnName

            Select Case C.ColumnName.ToUpper

              Case "ID_Cloud".ToUpper, "Flag_LastImport".ToUpper, "xRef".ToUpper, "yRef".ToUpper, "sFeature".ToUpper, "UpdateRef".ToUpper, "Rechtswert".ToUpper, "Hochwert".ToUpper, "GEOM".ToUpper, "oGeometrie".ToUpper
                'Skip
                strValue = DeleteMarker

              Case CloudDependentTable.ID_FieldName.ToUpper
                strValue = DeleteMarker

              Case "ID_Daten".ToUpper
                strValue = GetIDFromGUID(TargetTable, "GUID_Daten", clsGlobalFunctions.NZ(oRow(CloudDependentTable.Parent_GUID_FieldName).ToString, ""), "ID_Daten")

              Case Else
                If oDataset.Tables(0).Columns.Contains(C.ColumnName) Then
                  If C.ColumnName.ToUpper.StartsWith("GUID_") Then
                    strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRow(C.ColumnName).ToString(), _App.Database.OLEDBConnection)
                  Else
                    If oRow(C.ColumnName) Is DBNull.Value Then
                      'nicht definierte Felder müssen einen Wert erhalten
                      Select Case C.DataType.Name.ToLower
                        Case "Boolean".ToLower
                          strValue = 0
                        Case Else
                          strValue = "NULL"
                      End Select
                    Else
                      'strValue muss das Datumsformat der Zieldatenbank haben
                      Select Case C.DataType.Name.ToLower
                        Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                          If Not oRow(C.ColumnName) Is DBNull.Value Then
                            vSaveDate = oRow(C.ColumnName)
                            strValue = Standard.Components.clsGlobalFunctions.FormatDate(vSaveDate, _App.Database.OLEDBConnection, False)
                          Else
                            strValue = "NULL"
                          End If

                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                          strValue = FormatNumericValue(oRow(C.ColumnName))

                        Case "Double".ToLower, "Single".ToLower, "Numeric".ToLower, "Decimal".ToLower
                          strValue = FormatNumericValue(oRow(C.ColumnName))

                        Case "guid".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatGUID(oRow(C.ColumnName).ToString, _App.Database.OLEDBConnection)

                        Case "Boolean".ToLower, "Int16".ToLower
                          strValue = Standard.Components.clsGlobalFunctions.FormatBoolean(Standard.Components.clsGlobalFunctions.NZ(oRow(C.ColumnName), 0), _App.Database.OLEDBConnection)

                        Case Else
                          strValue = Standard.Components.clsGlobalFunctions.FormatValue(oRow(C.ColumnName).ToString, True, False, "", _App.Database.DBMS, NORNERIO.MultiBaseCS.Tables.clsFunctions.IsUnicodeField(CloudDependentTable.TableName, C.ColumnName))

                          'Befindet sich das Memofeld in der Liste von memofeldern, die im Update selbst nicht berücksichtigt werden können, wird nur geprüft, ob der bearbeitete String länger als 4000 Zeichen ist.

                          If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle Then
                            If MemoFields.Contains(C.ColumnName.ToUpper) AndAlso strValue.Length > 4000 Then
                              strValue = DeleteMarker
                              _App.NetObjects.Functions.OracleUpdateCLOB_Add(CloudDependentTable.TableName, C.ColumnName, oRow(C.ColumnName).ToString().Replace("'", "''"), strDaten)
                            End If
                          End If
                      End Select
                    End If
                  End If
                End If

            End Select

            If strValue <> DeleteMarker Then
              If lNumFields = 0 Then
                strQueryMain.Append(C.ColumnName & "=" & strValue)
              Else
                strQueryMain.Append("," & C.ColumnName & "=" & strValue)
              End If

              lNumFields = lNumFields + 1
            End If
          Next

          Select Case CloudDependentTable.CloudDependentTable
            Case clsCloudTables.eCloudDependentTables.tblFFHLRTBewertungArten
              strQueryMain.Append(" WHERE GUID_Bewertung=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRow("GUID_Bewertung").ToString(), _App.Database.OLEDBConnection) & " AND ID_LRTArt=" & FormatNumericValue(oRow("ID_LRTArt")))
            Case clsCloudTables.eCloudDependentTables.tblGeometrieOrtstypen
              strQueryMain.Append(" WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRow("GUID_Ort").ToString(), _App.Database.OLEDBConnection) & " AND ID_Ortstyp=" & FormatNumericValue(oRow("ID_Ortstyp")))
            Case Else
              ' Keyed like the existence check: on the GUID column, or on the ID column when no
              ' GUID field is named. The update therefore hits the row that was counted.
              If CloudDependentTable.GUID_FieldName.Trim <> "" Then
                strQueryMain.Append(" WHERE " & CloudDependentTable.GUID_FieldName.Trim & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(oRow(CloudDependentTable.GUID_FieldName).ToString(), _App.Database.OLEDBConnection))
              Else
                strQueryMain.Append(" WHERE " & CloudDependentTable.ID_FieldName.Trim & "=" & FormatNumericValue(oRow(CloudDependentTable.ID_FieldName)))
              End If
          End Select

        End If

        strQuery = strQueryMain.ToString

        ' Each statement runs on its own. A failure logs -2 with the SQL text, rolls back a
        ' transaction this method opened, and ends the call.
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strQuery, CommandTimeOut, _App.Database.OLEDBTransaction, False)

      Catch ex As Exception
        RaiseEvent LogError(ex.Message, -2, "DownloadDataFromCloudDependentCompleted", "Query: " & strQuery)
        If IsUseInternTransactions AndAlso _App.Database.HasTransaction Then _App.Database.RollbackTransaction()
        Return False
      End Try

    Next

    ' Commits only a transaction this method opened; the lock restore below runs after the commit.
    If IsUseInternTransactions AndAlso _App.Database.HasTransaction Then _App.Database.CommitTransaction()


    ' Locks of all listed parents go back to the types saved in ID_LockType_Tmp, except the
    ' parents named in sKeepOff, whose locks were already switched off and stay at 0. A failure
    ' here is logged as -8.
    Try
      'das initiale Update hat auch LockStatus bereits frei gegeben
      If CanDisableLockStatus Then
        'LockStatus auf Pending zurücksetzen
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item IN (" & strGUIDListDaten.ToString & ")" & sKeepOff, CommandTimeOut, _App.Database.OLEDBTransaction, False)
      End If

    Catch ex As Exception
      RaiseEvent LogError(ex.Message, -8, "DownloadDataFromCloudDependentCompleted", "")
      Return False
    End Try

    Return True

  End Function

#End Region

End Class
