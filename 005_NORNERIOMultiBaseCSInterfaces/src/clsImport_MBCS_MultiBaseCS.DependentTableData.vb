' Copies the child rows of already imported main records from one of three import channels into
' the local database. The main records can be places, observations, recordings, observers,
' literature, files or habitat assessments. Every child table goes through the same pattern: a
' read from the channel chosen by ImportType, then either a delete followed by a full insert
' against the local keys, or a merge through InsertMissingRows and UpdateDataset against a local
' snapshot. All local deletes, reads and writes use Application.Database's connection and open
' transaction, so each section sees the pending work of the sections before it. The Properties
' settings and the two key lists are the only inputs that decide which rows move, and the shared
' variables nDataset and X carry each section's data only until the next section overwrites them.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Verarbeitung DataTable"

#Region "Allgemeine Methoden"

  ''' <summary>
  ''' Copies the child rows of one main table from the import source into the local database. oTable
  ''' selects which group of child tables is handled. oSB_Source holds the key list used against the
  ''' source, and oSB_Target holds the key list used against the local database. Both are pasted
  ''' unchanged between the brackets of an IN (...) condition, so each must already be a complete,
  ''' non-empty list in SQL syntax. An empty builder produces IN (), which SQL rejects. When
  ''' IsForUpdate is False, every child table is replaced: local rows for the target keys are
  ''' deleted, then all source rows are inserted. When IsForUpdate is True, the matching
  ''' Properties.Changed* setting decides whether a child table is touched at all, and source rows
  ''' are merged into the existing local rows. The function returns False as soon as one insert or
  ''' update step fails, and the child tables after it in the same case are then skipped.
  ''' </summary>
  Private Function DoWorkDependentTableData(ByVal oTable As clsTables.eTables, ByVal oSB_Source As System.Text.StringBuilder, ByVal oSB_Target As System.Text.StringBuilder, ByVal IsForUpdate As Boolean) As Boolean

    ' nDataset is shared by every section and reassigned by each fetch. nDsKomplett is set only on
    ' update paths, each time just before the UpdateDataset call that uses it.
    Dim nDataset As DataSet = Nothing
    ' Each snapshot is read through the import transaction, so it already includes rows that
    ' earlier sections of this call, or an InsertMissingRows call just before, have written but
    ' not yet committed. UpdateDataset is therefore always compared against the local table as
    ' this import has changed it so far, not as it was when the import began.
    Dim nDsKomplett As DataSet
    ' X holds the result of the latest DELETE and is read only by the counter call of the same
    ' section. Update paths never set it.
    Dim X As Integer
    ' Für Datenbankabfragen immer das gleiche Timeout verwenden
    Dim CommandTimeOut As Integer = 180 'immer mindestens 180 sec verwenden
    ' Every query in this method uses the larger of 180 seconds and the configured database
    ' timeout. A configured 60 gives 180, and a configured 600 gives 600.
    If Application.Database.CommandTimeOut > CommandTimeOut Then
      ' A configured value of 0 is not greater than 180 either, so it also ends up as 180. The
      ' value is passed to every Execute and GetDataSet call on Me.Cnn and on the local
      ' connection. Storage.GetData and Properties.Dataset.GetDataSet are not given it, so those
      ' two channels run without this limit being applied here.
      CommandTimeOut = Application.Database.CommandTimeOut
    End If

    ' Each case handles the child tables of one main table in a fixed order. Within a case, a
    ' failed step returns at once and the remaining tables are not processed.
    Select Case oTable
      ' Place case: every section filters its child table on GUID_Ort, so both key lists must hold
      ' place keys. The seven sections run in a fixed order: details, place types, shape data,
      ' timeline, journal, region mapping, correction list. Each one reassigns nDataset and, in
      ' replace mode, X before using them. Nothing in the method catches exceptions, so a failing
      ' read or statement leaves the method by exception rather than by a False result, and the
      ' caller sees no partial success value.
      Case clsTables.eTables.tblGeometrie
        ' This text shows while the first source read runs. Sections that find rows replace it
        ' with their own table message, and sections without rows leave whatever text the previous
        ' section set.
        ShowProgressExtraText("Prüfe auf abhängige Daten...")
        '--- Beginn Geometrie Details --- 
        If IsForUpdate = False Then
          ' Deletes and local reads run on Application.Database.OLEDBConnection inside
          ' Application.Database.OLEDBTransaction, together with the inserts and updates. This
          ' method neither commits nor rolls back that transaction. After a False return, the rows
          ' deleted so far remain pending in it.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieDetails WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          ' Only the source read uses oSB_Source. The DELETE above and every local snapshot use
          ' oSB_Target. If the two lists name different records, the rows removed locally and the
          ' rows inserted from the source belong to different records. Replace mode only mirrors
          ' the source when both lists select the same records.
          Select Case ImportType
            ' The online store receives the bare IN condition as a filter, without SELECT or
            ' WHERE. The request is authorised with the storage ID and password from Properties.
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieDetails", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
            ' The dataset source receives the same bare condition as a filter on the named table.
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieDetails", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
            ' A database source is read through Me.Cnn with no transaction. This connection is
            ' separate from the local connection that holds the import transaction.
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieDetails WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          ' The DELETE has already run before the source is read. When the source returns no rows,
          ' the places are left with no rows in this table. Replace mode therefore mirrors the
          ' source exactly, including when the source is empty.
          If nDataset.Tables.Count > 0 Then
            ' With zero source rows this guard also skips Counter_Inserted_Add, so rows removed by
            ' the DELETE are never subtracted from the tally. Example: 3 local detail rows and an
            ' empty source leave the table 3 rows smaller while the counter stays unchanged.
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblGeometrieDetails...")
              ' InsertDataset receives the whole fetched set, and every replace section in this
              ' method passes False as its third argument. On a False result the method returns
              ' before the counter line, so a failed table adds nothing to the insert tally.
              If InsertDataset(clsTables.eTables.tblGeometrieDetails, nDataset, False) = False Then Return False
              ' The counter gets the fetched row count minus X, which is the value returned by
              ' this section's DELETE. It therefore records net growth rather than raw inserts: 12
              ' rows fetched and 5 deleted adds 7. If more rows were deleted than fetched, the
              ' value passed is negative.
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblGeometrieDetails, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' With ChangedOrte off, update mode leaves every geometry child table and the place
          ' correction list as they are.
          If Properties.ChangedOrte = True Then
            ' The update read is the same three-way fetch as in replace mode, but nothing local is
            ' deleted first. Rows that exist only in the local database therefore stay unless
            ' UpdateDataset removes them, which depends on the flag it is given below.
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieDetails", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieDetails", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieDetails WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            ' Tables.Count is tested before Tables(0) is touched, because a DataSet returned with
            ' no table at all has nothing to index. The same two-step guard comes before every use
            ' of Tables(0) in the sections that follow.
            If nDataset.Tables.Count > 0 Then
              ' In update mode, an empty source result skips this table without touching the local
              ' rows. Rows that exist only locally are kept.
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblGeometrieDetails...")
                ' NewOrtsdetails and ChangedDetails act independently, so either step can run
                ' without the other. The delete choice passed to UpdateDataset comes from
                ' DeleteOrtsdetails.
                If Properties.NewOrtsdetails = True Then
                  ' InsertMissingRows is given only the fetched source set, with no local snapshot
                  ' beside it. A False result ends the call before ChangedDetails is even looked
                  ' at, so no update of place details runs after a failed insert.
                  If InsertMissingRows(clsTables.eTables.tblGeometrieDetails, nDataset) = False Then Return False
                End If
                ' ChangedDetails is also the setting that governs tblDetails for observations
                ' below. Switching it affects both place details and observation details.
                If Properties.ChangedDetails = True Then
                  ' The local snapshot is read after InsertMissingRows has run, so it already
                  ' contains the rows just added. UpdateDataset therefore compares against the
                  ' table as it now is. Reading it before the insert would hand UpdateDataset a
                  ' set without those rows.
                  nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieDetails WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                  ' The fourth argument is False here, for tblDetails and for the first literature
                  ' pass, while the single-step child tables pass True. The fifth argument follows
                  ' DeleteOrtsdetails instead of being fixed to True, so the user's setting
                  ' decides it for place details only.
                  If UpdateDataset(clsTables.eTables.tblGeometrieDetails, nDataset, nDsKomplett, False, Properties.DeleteOrtsdetails) = False Then Return False
                End If
              End If
            End If
          End If
        End If
        '--- Ende Geometrie Details ---

        '--- Beginn Geometrie Ortstyp (nur ein Eintrag) --- 
        If IsForUpdate = False Then
          ' Example for a place with one local place type and one in the source: the DELETE
          ' returns X = 1, one row is fetched and inserted, and the counter receives 1 - 1 = 0. A
          ' replace that only swaps values therefore adds nothing to the insert tally. Nothing in
          ' this section limits a place to a single place-type row, despite the heading.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieOrtstypen WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            ' Storage.GetData gets the table name and the bare GUID_Ort filter in the same
            ' argument positions in every section, with the storage ID and password taken from
            ' Properties each time rather than cached in this method.
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieOrtstypen", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieOrtstypen", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieOrtstypen WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblGeometrieOrtstypen...")
              If InsertDataset(clsTables.eTables.tblGeometrieOrtstypen, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblGeometrieOrtstypen, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' Place types share the ChangedOrte gate with place details but have no New* or Changed*
          ' sub-setting of their own. With ChangedOrte on and source rows present, the snapshot
          ' read and UpdateDataset both run.
          If Properties.ChangedOrte = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieOrtstypen", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieOrtstypen", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieOrtstypen WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblGeometrieOrtstypen...")
                ' No insert step comes before this read, so the snapshot shows the local place
                ' types exactly as they stood when this section began, including any pending
                ' changes from the details section above.
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieOrtstypen WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                ' Ortstypen, ShapeData, TimeLine, Journal, RegionMapping and the place correction
                ' list have no separate insert step in update mode. All changes go through
                ' UpdateDataset with True, True.
                If UpdateDataset(clsTables.eTables.tblGeometrieOrtstypen, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Geometrie Ortstyp ---

        '--- Beginn Geometrie ShapeData --- 
        If IsForUpdate = False Then
          ' Shape rows for the target places are removed first. X keeps this count for the counter
          ' line further down, even if the duplicate check then shrinks the fetched set, so the
          ' subtraction always uses the full number of rows deleted.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieShapeData WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieShapeData", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieShapeData", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieShapeData WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Prüfe tblGeometrieShapeData...")
              ' Duplicates on GUID_GeometrieShapeData are checked before inserting. The row count
              ' is read again afterwards instead of being reused. If the check leaves the table
              ' empty, nothing is inserted, and the counter uses the count as it stands after the
              ' check.
              CheckDatatableUniqueItems(nDataset.Tables(0), "GUID_GeometrieShapeData")
            End If
            ' This test sits outside the first row check and reads Tables(0) again after
            ' CheckDatatableUniqueItems. If the check removes two duplicates from 10 fetched rows
            ' and the DELETE removed 3, the counter receives 8 - 3 = 5.
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblGeometrieShapeData...")
              If InsertDataset(clsTables.eTables.tblGeometrieShapeData, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblGeometrieShapeData, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedOrte = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieShapeData", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieShapeData", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieShapeData WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblGeometrieShapeData...")
                ' The update path does not run CheckDatatableUniqueItems. A source set with
                ' repeated GUID_GeometrieShapeData values therefore reaches UpdateDataset as
                ' fetched, while replace mode would have checked it first.
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieShapeData WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblGeometrieShapeData, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Geometrie ShapeData ---

        '--- Beginn Geometrie TimeLine --- 
        If IsForUpdate = False Then
          ' Timeline rows are replaced as a whole. Example: 4 local rows are deleted and the same
          ' 4 are fetched again, giving X = 4 and a counter value of 0, although four inserts ran.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieTimeLine WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieTimeLine", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieTimeLine", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieTimeLine WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblGeometrieTimeLine...")
              If InsertDataset(clsTables.eTables.tblGeometrieTimeLine, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblGeometrieTimeLine, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedOrte = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieTimeLine", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieTimeLine", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieTimeLine WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblGeometrieTimeLine...")
                ' As in the other single-step tables, the snapshot is keyed on oSB_Target while
                ' nDataset came from oSB_Source. UpdateDataset receives both sets for the same
                ' places and does the matching between them.
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieTimeLine WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblGeometrieTimeLine, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Geometrie TimeLine ---

        '--- Beginn Geometrie Journal --- 
        If IsForUpdate = False Then
          ' X is overwritten here, so the value from the timeline DELETE is gone before the
          ' journal counter line reads it. Each section's counter only ever sees its own DELETE
          ' result.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieJournal WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieJournal", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieJournal", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieJournal WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblGeometrieJournal...")
              If InsertDataset(clsTables.eTables.tblGeometrieJournal, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblGeometrieJournal, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedOrte = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieJournal", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieJournal", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieJournal WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblGeometrieJournal...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieJournal WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                ' A False result here returns before the region mapping and correction list
                ' sections, so in update mode those two tables keep their previous local rows for
                ' this import.
                If UpdateDataset(clsTables.eTables.tblGeometrieJournal, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Geometrie Journal ---

        '--- Beginn Geometrie Region --- 
        If IsForUpdate = False Then
          ' Region mappings are keyed by place like the other geometry tables. In replace mode the
          ' full set of mappings for each listed place is swapped for the source set, not merged
          ' with it.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieRegionMapping WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieRegionMapping", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieRegionMapping", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieRegionMapping WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          ' Between the DELETE and this test nothing else touches the local region mappings. If
          ' the fetch returns no table or no rows, the listed places end this section without
          ' mappings.
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblGeometrieRegionMapping...")
              If InsertDataset(clsTables.eTables.tblGeometrieRegionMapping, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblGeometrieRegionMapping, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedOrte = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblGeometrieRegionMapping", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblGeometrieRegionMapping", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblGeometrieRegionMapping WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblGeometrieRegionMapping...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieRegionMapping WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblGeometrieRegionMapping, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Geometrie Region ---

        '--- Beginn Fehlerliste --- 
        If IsForUpdate = False Then
          ' Only correction rows linked to places through GUID_Ort are deleted here. Rows linked
          ' to observations through GUID_Daten are handled in the observation case and are not
          ' touched by this statement.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblKorrekturElemente WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          ' The source read applies the same GUID_Ort filter as the DELETE, so only place-linked
          ' correction rows are read from the source in this case.
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblKorrekturElemente", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblKorrekturElemente", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblKorrekturElemente WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblKorrekturElemente...")
              If InsertDataset(clsTables.eTables.tblKorrekturElemente, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblKorrekturElemente, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' Correction rows keyed by place follow ChangedOrte in update mode, like the rest of the
          ' place case.
          If Properties.ChangedOrte = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblKorrekturElemente", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblKorrekturElemente", "GUID_Ort IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblKorrekturElemente WHERE GUID_Ort IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblKorrekturElemente...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE GUID_Ort IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblKorrekturElemente, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Fehlerliste ---

      Case clsTables.eTables.tblDaten ' set aside: eTables declares no tblFundorteAkt (table of another product): , clsTables.eTables.tblFundorteAkt

        ' tblDaten and tblFundorteAkt share this block. Both key their child tables by GUID_Daten,
        ' so the key lists must hold values of that field.
        ShowProgressExtraText("Prüfe auf abhängige Daten...")
        '--- Beginn Beobachtung Details ---
        If IsForUpdate = False Then
          ' Replace mode reads none of NewDetails, ChangedDetails or DeleteDetails. Every detail
          ' row of the target observations is removed and rebuilt from the source, whatever those
          ' settings say.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblDetails", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblDetails", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblDetails WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblDetails...")
              If InsertDataset(clsTables.eTables.tblDetails, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblDetails, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' ChangedBeobachtungen gates every observation child table in update mode, including
          ' counts, ring numbers, monitoring, nest references, aliases and corrections.
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblDetails", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblDetails", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblDetails WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblDetails...")
                ' Example: with NewDetails off and ChangedDetails on, no rows are added. The
                ' snapshot below then holds only detail rows that existed before this call, and
                ' UpdateDataset compares the source against those alone.
                If Properties.NewDetails = True Then
                  If InsertMissingRows(clsTables.eTables.tblDetails, nDataset) = False Then Return False
                End If
                If Properties.ChangedDetails = True Then
                  nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                  ' The delete choice for observation details comes from Properties.DeleteDetails.
                  ' Insertion is gated separately by NewDetails above.
                  If UpdateDataset(clsTables.eTables.tblDetails, nDataset, nDsKomplett, False, Properties.DeleteDetails) = False Then Return False
                End If
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung Details ---

        '--- Beginn Beobachtung Datenanzahl --- 
        If IsForUpdate = False Then
          ' X counts every count row of the target observations, however many each one has.
          ' Example: two observations with 3 and 2 local count rows give X = 5. If the source
          ' returns 6, the counter receives 1.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDatenAnzahl WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblDatenAnzahl", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblDatenAnzahl", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblDatenAnzahl WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblDatenAnzahl...")
              If InsertDataset(clsTables.eTables.tblDatenAnzahl, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblDatenAnzahl, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' Counts have no New* or Changed* sub-setting, unlike observation details. With
          ' ChangedBeobachtungen on and source rows present, both the insert of missing rows and
          ' the update always run.
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblDatenAnzahl", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblDatenAnzahl", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblDatenAnzahl WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblDatenAnzahl...")
                'hier immer zusätzliche Zeilen einfügen!!!! (da mehrere Zutreffend sein können)
                If InsertMissingRows(clsTables.eTables.tblDatenAnzahl, nDataset) = False Then Return False
                ' The local rows are read only after InsertMissingRows has run, so the update sees
                ' the rows just added. Unlike tblDetails, this insert step is not gated by any
                ' setting. UpdateDataset is always called with True as its last argument here.
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblDatenAnzahl, nDataset, nDsKomplett, False, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung Datenanzahl --- 

        '--- Beginn Beobachtung RingnummerHistory --- 
        If IsForUpdate = False Then
          ' Ring number history is replaced as a whole per observation. Example: 2 local history
          ' rows are removed and 5 are fetched and inserted, so the counter grows by 3.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblRingnummerHistory WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblRingnummerHistory", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblRingnummerHistory", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblRingnummerHistory WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblRingnummerHistory...")
              If InsertDataset(clsTables.eTables.tblRingnummerHistory, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblRingnummerHistory, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblRingnummerHistory", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblRingnummerHistory", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblRingnummerHistory WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblRingnummerHistory...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblRingnummerHistory WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                ' Ring history has no insert step in update mode. The True, True arguments match
                ' the other single-step tables, so all changes reach the local rows through this
                ' one call.
                If UpdateDataset(clsTables.eTables.tblRingnummerHistory, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung RingnummerHistory ---

        '--- Beginn Beobachtung Zusatz --- 
        If IsForUpdate = False Then
          ' Supplementary observation rows go through the same delete, read, insert and count
          ' steps as the sections above. Only the table name differs, and the key stays
          ' GUID_Daten.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDatenZusatz WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblDatenZusatz", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblDatenZusatz", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblDatenZusatz WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblDatenZusatz...")
              If InsertDataset(clsTables.eTables.tblDatenZusatz, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblDatenZusatz, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblDatenZusatz", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblDatenZusatz", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblDatenZusatz WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblDatenZusatz...")
                ' The snapshot is read again here rather than reused. nDsKomplett always holds the
                ' table of the section that last read it, so keeping the ring history snapshot
                ' would hand UpdateDataset rows of the wrong table.
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblDatenZusatz, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung Zusatz ---

        '--- Beginn Beobachtung Monitoring --- 
        If IsForUpdate = False Then
          ' Example: if the source has no monitoring rows and the local table has 6 for the listed
          ' observations, the DELETE removes all 6, the row check fails, and the section ends with
          ' no counter call.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblMonitoringDaten WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblMonitoringDaten", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblMonitoringDaten", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblMonitoringDaten WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblMonitoringDaten...")
              If InsertDataset(clsTables.eTables.tblMonitoringDaten, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblMonitoringDaten, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblMonitoringDaten", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblMonitoringDaten", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblMonitoringDaten WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblMonitoringDaten...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblMonitoringDaten WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblMonitoringDaten, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung Monitoring ---

        '--- Beginn Beobachtung Nestverweise --- 
        If IsForUpdate = False Then
          ' Example: if the listed observations have no local nest references, X is 0, and with 3
          ' rows fetched the counter simply receives 3 - 0 = 3.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblNestverweise WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblNestverweise", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblNestverweise", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblNestverweise WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblNestverweise...")
              If InsertDataset(clsTables.eTables.tblNestverweise, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblNestverweise, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblNestverweise", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblNestverweise", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblNestverweise WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblNestverweise...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblNestverweise WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                ' A failure here returns before the alias and correction sections are reached, so
                ' in update mode those two tables keep their previous local rows.
                If UpdateDataset(clsTables.eTables.tblNestverweise, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung Nestverweise --- 

        '--- Beginn Beobachtung Alias --- 
        If IsForUpdate = False Then
          ' The alias DELETE runs before the Nothing check below. When the fetch yields Nothing,
          ' the local aliases of the target observations are already gone and nothing replaces
          ' them.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblRingnummerAlias WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblRingnummerAlias", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblRingnummerAlias", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblRingnummerAlias WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          ' A fetch that returns Nothing skips this table instead of reaching Tables.Count. Only
          ' this section carries that check.
          If nDataset IsNot Nothing Then
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblRingnummerAlias...")
                If InsertDataset(clsTables.eTables.tblRingnummerAlias, nDataset, False) = False Then Return False
                If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblRingnummerAlias, nDataset.Tables(0).Rows.Count - X)
              End If
            End If
          End If
        Else
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblRingnummerAlias", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblRingnummerAlias", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblRingnummerAlias WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            ' The Nothing check also guards the update path. When the fetch yields Nothing, no
            ' snapshot is read and UpdateDataset is not called, so the local aliases stay as they
            ' were.
            If nDataset IsNot Nothing Then
              If nDataset.Tables.Count > 0 Then
                If nDataset.Tables(0).Rows.Count > 0 Then
                  ShowProgressExtraText("Verarbeite tblRingnummerAlias...")
                  Select Case Application.Database.DBMS
                    ' Both branches run the same SELECT inside the import transaction, so
                    ' nDsKomplett holds the same rows whichever DBMS is configured.
                    Case eDBMS.eAccess, eDBMS.eAccess
                      nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblRingnummerAlias WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                    Case Else '----> Geht nicht mit Access DBMS, da die Datenmenge zu groß ist ...
                      nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblRingnummerAlias WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                  End Select
                  If UpdateDataset(clsTables.eTables.tblRingnummerAlias, nDataset, nDsKomplett, True, True) = False Then Return False
                End If
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung Alias --- 

        '--- Beginn Beobachtung Fehlerliste --- 
        If IsForUpdate = False Then
          ' Only correction rows linked to observations through GUID_Daten are deleted here. Rows
          ' linked to places through GUID_Ort belong to the place case and stay untouched.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblKorrekturElemente WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          ' The source read below uses the same GUID_Daten filter as this DELETE, so this section
          ' never reads place-linked correction rows from the source.
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblKorrekturElemente", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblKorrekturElemente", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblKorrekturElemente WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblKorrekturElemente...")
              If InsertDataset(clsTables.eTables.tblKorrekturElemente, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblKorrekturElemente, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' Observation-linked corrections follow ChangedBeobachtungen, while the place case uses
          ' ChangedOrte for the same table. An update import can therefore refresh one group of
          ' correction rows and leave the other untouched, depending on which main table the call
          ' is for.
          If Properties.ChangedBeobachtungen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblKorrekturElemente", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblKorrekturElemente", "GUID_Daten IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblKorrekturElemente WHERE GUID_Daten IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblKorrekturElemente...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE GUID_Daten IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                ' This is the last section of the observation case. A True result here leads
                ' straight to the final clearing of the progress text and to the True return.
                If UpdateDataset(clsTables.eTables.tblKorrekturElemente, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Beobachtung Fehlerliste ---

      Case clsTables.eTables.tblAufnahme

        '--- Beginn Aufnahmen Details --- 
        '####################################################################################################################
        '# Anmerkung: GUID_Aufnahme muss per Definition eindeutig sein ! Wenn bei tblAufnahmeDetails (aber auch tblDetails), etc.
        '#            nicht doch nochmal das Feld "GUID_Aufnahme(data)" verwendet werden, ist eine Löschung unnötig
        '####################################################################################################################
        ShowProgressExtraText("Prüfe auf abhängige Daten...")
        ' Recordings have a single child table, so a failure here has no later section to skip,
        ' and the method returns False straight away.
        If IsForUpdate = False Then
          ' Despite the note above, this DELETE runs on every replace import. It removes all
          ' detail rows of the listed recordings before the source is read.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblAufnahmeDetails WHERE GUID_Aufnahme IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblAufnahmeDetails", "GUID_Aufnahme IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblAufnahmeDetails", "GUID_Aufnahme IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblAufnahmeDetails WHERE GUID_Aufnahme IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblAufnahmeDetails...")
              If InsertDataset(clsTables.eTables.tblAufnahmeDetails, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblAufnahmeDetails, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' ChangedAufnahmen alone gates the update of recording details. With it off, local rows
          ' stay as they are.
          If Properties.ChangedAufnahmen = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblAufnahmeDetails", "GUID_Aufnahme IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblAufnahmeDetails", "GUID_Aufnahme IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblAufnahmeDetails WHERE GUID_Aufnahme IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblAufnahmeDetails...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblAufnahmeDetails WHERE GUID_Aufnahme IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                ' Recording details use True, True with no separate insert step. Place and
                ' observation details instead split the insert and the update across settings.
                If UpdateDataset(clsTables.eTables.tblAufnahmeDetails, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Aufnahmen Details ---

      Case clsTables.eTables.tblBeobachter

        ' Observer case: three child tables keyed by GUID_Beobachter, processed in the order ring
        ' issue, licences, mapping.
        ShowProgressExtraText("Prüfe auf abhängige Daten...")
        '--- Beginn Ringausgabe --- 
        If IsForUpdate = False Then
          ' Example: an observer with 2 ring issue rows locally and 2 in the source ends with X =
          ' 2 and a counter change of 0.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblRingausgabe WHERE GUID_Beobachter IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblRingausgabe", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblRingausgabe", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblRingausgabe WHERE GUID_Beobachter IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblRingausgabe...")
              If InsertDataset(clsTables.eTables.tblRingausgabe, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblRingausgabe, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' ChangedBeobachter gates all three observer child tables in update mode: ring issue,
          ' licences and mapping.
          If Properties.ChangedBeobachter = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblRingausgabe", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblRingausgabe", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblRingausgabe WHERE GUID_Beobachter IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblRingausgabe...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblRingausgabe WHERE GUID_Beobachter IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblRingausgabe, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Ringausgabe ---

        '--- Beginn Bestimmungslizenzen --- 
        If IsForUpdate = False Then
          ' Licence rows are replaced per observer. An observer listed in oSB_Target but absent
          ' from the source loses all licence rows here.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblBeobachterLizenzen WHERE GUID_Beobachter IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblBeobachterLizenzen ", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblBeobachterLizenzen", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblBeobachterLizenzen WHERE GUID_Beobachter IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblBeobachterLizenzen ...")
              If InsertDataset(clsTables.eTables.tblBeobachterLizenzen, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblBeobachterLizenzen, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedBeobachter = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblBeobachterLizenzen", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblBeobachterLizenzen", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblBeobachterLizenzen WHERE GUID_Beobachter IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblBeobachterLizenzen ...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblBeobachterLizenzen WHERE GUID_Beobachter IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblBeobachterLizenzen, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Bestimmungslizenzen ---

        '--- Beginn Mapping ---
        If IsForUpdate = False Then
          ' The mapping section runs even if the licence section found no rows, because only a
          ' False result from an insert or update stops the case.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblBeobachterMapping WHERE GUID_Beobachter IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblBeobachterMapping", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblBeobachterMapping", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblBeobachterMapping WHERE GUID_Beobachter IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblBeobachterMapping...")
              If InsertDataset(clsTables.eTables.tblBeobachterMapping, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblBeobachterMapping, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          If Properties.ChangedBeobachter = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblBeobachterMapping", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblBeobachterMapping", "GUID_Beobachter IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblBeobachterMapping WHERE GUID_Beobachter IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblBeobachterMapping...")
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblBeobachterMapping WHERE GUID_Beobachter IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblBeobachterMapping, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende Mapping ---

      Case clsTables.eTables.tblLiteratur
        ' Literature case: one child table keyed by GUID_Literatur. It has the only update path in
        ' this method that calls UpdateDataset twice for the same table.
        ShowProgressExtraText("Prüfe auf abhängige Daten...")
        '--- Beginn Literatur Mapping --- 
        If IsForUpdate = False Then
          ' In replace mode all mapping rows of the listed literature entries are removed, and the
          ' two-pass update below plays no part.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblLiteraturMapping WHERE GUID_Literatur IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblLiteraturMapping", "GUID_Literatur IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblLiteraturMapping", "GUID_Literatur IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblLiteraturMapping WHERE GUID_Literatur IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblLiteraturMapping...")
              If InsertDataset(clsTables.eTables.tblLiteraturMapping, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblLiteraturMapping, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' ChangedLiteratur gates the literature mapping in update mode. With it off, local
          ' mapping rows stay as they are.
          If Properties.ChangedLiteratur = True Then
            ' With ChangedLiteratur on, InsertMissingRows and both UpdateDataset passes run
            ' whenever the source has rows. With it off, none of them run.
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblLiteraturMapping", "GUID_Literatur IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblLiteraturMapping", "GUID_Literatur IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblLiteraturMapping WHERE GUID_Literatur IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ShowProgressExtraText("Verarbeite tblLiteraturMapping...")
                ' Missing rows are always added here, with no New* setting gating them. The delete
                ' choice for the first UpdateDataset call comes from Properties.DeleteDetails, the
                ' same setting used for tblDetails.
                If InsertMissingRows(clsTables.eTables.tblLiteraturMapping, nDataset) = False Then Return False
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblLiteraturMapping WHERE GUID_Literatur IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblLiteraturMapping, nDataset, nDsKomplett, False, Properties.DeleteDetails) = False Then Return False
              End If
              ' A second pass reloads the local rows after the first UpdateDataset call and runs
              ' it again with True, True. The reload gives this pass the rows as the first pass
              ' left them.
              If nDataset.Tables.Count > 0 Then
                ' This check reads nDataset again after the first pass, and its row count decides
                ' whether the second pass runs. A False from either pass ends the method.
                If nDataset.Tables(0).Rows.Count > 0 Then
                  ShowProgressExtraText("Verarbeite tblLiteraturMapping...")
                  nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblLiteraturMapping WHERE GUID_Literatur IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                  ' The second call passes True, True, the same pair the single-step tables use,
                  ' after the first call passed False and DeleteDetails.
                  If UpdateDataset(clsTables.eTables.tblLiteraturMapping, nDataset, nDsKomplett, True, True) = False Then Return False
                End If
              End If
            End If
          End If
        End If
        '--- Ende Literatur Mapping ---

      Case clsTables.eTables.tblFiles
        ' Files case: one child table, tblFilesMapping, keyed by GUID_File in both key lists.
        ShowProgressExtraText("Prüfe auf abhängige Daten...")
        '--- Beginn tblFilesMapping --- 
        If IsForUpdate = False Then
          ' Example: a file with 3 local mappings and 1 in the source gives X = 3, so the counter
          ' receives 1 - 3 = -2.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblFilesMapping WHERE GUID_File IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblFilesMapping", "GUID_File IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblFilesMapping", "GUID_File IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblFilesMapping WHERE GUID_File IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblFilesMapping...")
              If InsertDataset(clsTables.eTables.tblFilesMapping, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblFilesMapping, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' Unlike the other child tables, this update path is not gated by any
          ' Properties.Changed* setting. It runs on every update import of tblFiles.
          Select Case ImportType
            ' This read happens on every update import of tblFiles, so each such call queries the
            ' source even when no setting asks for file changes.
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblFilesMapping", "GUID_File IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblFilesMapping", "GUID_File IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblFilesMapping WHERE GUID_File IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              ShowProgressExtraText("Verarbeite tblFilesMapping...")
              nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblFilesMapping WHERE GUID_File IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
              ' With no gate and no insert step, every change to the local file mappings in update
              ' mode comes from this single UpdateDataset call.
              If UpdateDataset(clsTables.eTables.tblFilesMapping, nDataset, nDsKomplett, True, True) = False Then Return False
            End If
          End If
        End If
        '--- Ende tblFilesMapping ---

      Case clsTables.eTables.tblFFHLRTBewertung
        '--- Beginn FFH FFHBewertung --- 
        If IsForUpdate = False Then
          ' Habitat assessment case: one child table keyed by GUID_Bewertung. No progress text is
          ' set anywhere in this case, so the text shown when the method was entered stays until
          ' the final clear.
          X = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (" & oSB_Target.ToString & ")", CommandTimeOut, Application.Database.OLEDBTransaction, True)
          Select Case ImportType
            Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblFFHLRTBewertungArten", "GUID_Bewertung IN (" & oSB_Source.ToString & ")", "", 0, "")
            Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblFFHLRTBewertungArten", "GUID_Bewertung IN (" & oSB_Source.ToString & ")", "", Nothing)
            Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
          End Select
          ' CheckDataset runs on every fetched set before the row test. From here on, the rows are
          ' handled under the tblFFHLRTBewertungArten_History entry, while the DELETE and the
          ' local read name tblFFHLRTBewertungArten directly.
          CheckDataset(clsTables.eTables.tblFFHLRTBewertungArten, nDataset)
          ' CheckDataset has already run, so this test sees the set as CheckDataset left it. If no
          ' rows remain, nothing is inserted and the counter is not called.
          If nDataset.Tables.Count > 0 Then
            If nDataset.Tables(0).Rows.Count > 0 Then
              If InsertDataset(clsTables.eTables.tblFFHLRTBewertungArten, nDataset, False) = False Then Return False
              If nDataset.Tables.Count > 0 Then Counter_Inserted_Add(clsTables.eTables.tblFFHLRTBewertungArten, nDataset.Tables(0).Rows.Count - X)
            End If
          End If
        Else
          ' ChangedFFHBewertung alone gates the update of assessment rows. With it off, the local
          ' rows stay unchanged.
          If Properties.ChangedFFHBewertung = True Then
            Select Case ImportType
              Case eImportType.Online : nDataset = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "tblFFHLRTBewertungArten", "GUID_Bewertung IN (" & oSB_Source.ToString & ")", "", 0, "")
              Case eImportType.Dataset : nDataset = Properties.Dataset.GetDataSet("tblFFHLRTBewertungArten", "GUID_Bewertung IN (" & oSB_Source.ToString & ")", "", Nothing)
              Case eImportType.DataBase : nDataset = Application.NetObjects.Access.GetDataSet(Me.Cnn, "SELECT * FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (" & oSB_Source.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
            End Select
            ' The update path also runs CheckDataset before its row test, so both modes prepare
            ' the fetched set the same way before it reaches InsertDataset or UpdateDataset.
            CheckDataset(clsTables.eTables.tblFFHLRTBewertungArten, nDataset)
            If nDataset.Tables.Count > 0 Then
              If nDataset.Tables(0).Rows.Count > 0 Then
                ' There is no insert step and no sub-setting here. With ChangedFFHBewertung on and
                ' rows left after the check, the local rows are read and UpdateDataset runs with
                ' True, True.
                nDsKomplett = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (" & oSB_Target.ToString & ")", CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If UpdateDataset(clsTables.eTables.tblFFHLRTBewertungArten, nDataset, nDsKomplett, True, True) = False Then Return False
              End If
            End If
          End If
        End If
        '--- Ende FFH FFHBewertung ---

    End Select

    ' Clears the extra progress text. This line is reached only when no step failed, because every
    ' failure returns earlier and leaves the last message showing.
    ShowProgressExtraText("")

    ' Also reached for main tables that have no case above. For those, nothing is read, deleted or
    ' written.
    Return True

  End Function

#End Region

#End Region

End Class
