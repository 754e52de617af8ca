' Writes one downloaded batch of cloud rows for a single table into the local OLE DB database.
' DownloadDataFromCloudCompleted reads one local row as a column template. For each cloud row it
' sets a RowID code that chooses insert, update or delete, then builds the SQL text column by
' column from the template's columns. File rows also fetch the file bytes into the picture folder,
' geometry rows hand their WKB bytes to UpdateGeometry, and tblDaten rows are finished through
' clsBeobachtung, while an item's lock is parked in ID_LockType_Tmp during the write. Option
' Strict Off lets Object values from DataRow be assigned straight to Boolean, Byte() and String
' variables; a failure rolls back any open transaction, fills the shared _SyncError fields and
' raises SyncErrorIntern.
Option Strict Off

Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text
Imports System.Data.OleDb
Imports System.IO

Partial Public Class clsCloud
    Implements IDisposable

#Region "Private - Data downloaded from Cloud"
    ''' <summary>
    ''' Returns True when the batch was written or there was nothing to write, and False after a
    ''' failure that stops the batch. oDataset must carry the cloud rows in Tables(0). CloudTable
    ''' supplies the local table name, the GUID and ID field names, the tblParameter ID of the
    ''' download watermark and whether deletions are kept as a flag.
    ''' </summary>
    Private Function DownloadDataFromCloudCompleted(ByVal oDataset As DataSet, CloudTable As clsCloudTable) As Boolean

        Dim oLocalDataset As DataSet = New DataSet
        Dim oCommand_DownloadData As OleDbCommand
        Dim Date_Service As Date? = Nothing
        Dim nCountRow As Integer
        Dim nNewID As Integer
        Dim oBeobachtung As clsBeobachtung
        Dim WKB As Byte()
        Dim Date_Changed As Date?
        Dim oStringValue As StringBuilder
        Dim oStringValues As StringBuilder
        Dim sBuffer As Byte()
        Dim oCommand As OleDbCommand
        Dim sFieldname As String
        Dim sValue As String
        Dim sCommand As String
        Dim GUIDString As String = ""
        Dim PictureFileName = ""
        Dim Value_max As String = ""
        Dim OrtGUID As String = ""
        Dim sPictureFullName As String = ""
        Dim RowID As Integer
        Dim bRowLocked As Boolean = False
        Dim bIsDeleted As Boolean = False
        Dim bIstOK As Boolean
        Dim bIstPapierkorb As Boolean = False
        Dim TableName As String = ""

        ' A missing dataset or an empty first table counts as success, so an empty download raises
        ' no error and touches nothing.
        If oDataset Is Nothing Then
            Return True
        End If

        If oDataset.Tables(0).Rows.Count = 0 Then
            Return True
        End If

        Try

            Select Case CloudTable.CloudTable

                Case clsCloudTables.eCloudTables.tblFiles

                    ' ---------------------------------------------------------
                    ' Sonderfall tblFiles
                    ' ---------------------------------------------------------
                    sPictureFullName = _PicturePath

                    ' For file rows an empty or non-existent picture folder skips the whole batch
                    ' and still returns True, so no tblFiles rows are written locally in that
                    ' case.
                    If sPictureFullName.Trim = "" Then
                        bIstOK = True
                        Return bIstOK
                    End If

                    ' A trailing backslash is needed because the file name is appended to this
                    ' string directly when the target path is built.
                    If Not sPictureFullName.EndsWith("\") Then
                        sPictureFullName = sPictureFullName & "\"
                    End If

                    If Not Directory.Exists(sPictureFullName) Then
                        bIstOK = True
                        Return bIstOK
                    End If

            End Select

            If oDataset.Tables(0) IsNot Nothing Then
                LogDetailIntern("DownloadData (" & CloudTable.TableName.ToString & ", ResultDS: " & oDataset.Tables(0).Rows.Count & ")")
            End If

            If Not _App.Database.IsConnectionOpen Then
                _App.Database.OLEDBConnection.Open()
            End If

            ' Only one row is fetched because the result serves as a column template.
            ' DataAdapter.Fill still creates the columns when the local table is empty, so the
            ' insert and update loops can walk them.
            Select Case _App.Database.DBMS

                Case clsDBManagement.eDBMS.eOracle
                    sCommand = "SELECT * FROM " & CloudTable.TableName & " WHERE ROWNUM < 2"

                Case clsDBManagement.eDBMS.eSQLServer
                    sCommand = "SELECT TOP (1) * FROM " & CloudTable.TableName

                Case Else
                    sCommand = "SELECT TOP 1 * FROM " & CloudTable.TableName

            End Select


            ' A command on a connection with a pending transaction must be enlisted in it,
            ' otherwise OLE DB refuses to run it.
            If _App.Database.HasTransaction Then
                oCommand_DownloadData = New OleDbCommand(sCommand, _App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
            Else
                oCommand_DownloadData = New OleDbCommand(sCommand, _App.Database.OLEDBConnection)
            End If

            Dim da As New OleDbDataAdapter
            da.SelectCommand = oCommand_DownloadData
            da.Fill(oLocalDataset)

        Catch ex As Exception

            ' Number -6 marks a failure while preparing the template. The delete branch further
            ' down reports -6 as well.
            If _App.Database.HasTransaction Then
                _App.Database.RollbackTransaction()
            End If

            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = -6
            _SyncErrorSource = "DownloadDataFromCloudCompleted"
            RaiseEvent SyncErrorIntern()

            bIstOK = False
            Return bIstOK

        End Try


        ' ------------------------------------------------------------------------
        ' Über alle heruntergeladenene Zeilen iterieren
        ' ------------------------------------------------------------------------
        For Each DataRow As DataRow In oDataset.Tables(0).Rows

            ' Kompletter Download aller Datentabellen
            Try

                ' These values are reset for every row so nothing carries over from the previous
                ' one. OrtGUID in particular decides later whether UpdateGeometry runs for this
                ' row.
                OrtGUID = ""
                GUIDString = ""
                sBuffer = Nothing
                WKB = Nothing
                PictureFileName = ""
                ' TableName starts as the configured table on every row because the tblDaten case
                ' may switch it to tblTrash.
                TableName = CloudTable.TableName

                GUIDString = NZ(DataRow(CloudTable.GUID_FieldName).ToString, "")

                Select Case CloudTable.CloudTable

                    Case clsCloudTables.eCloudTables.tblFiles

                        ' ---------------------------------------------------------
                        ' Sonderfall tblFiles
                        ' ---------------------------------------------------------
                        PictureFileName = FormatGUID_Std(NZ(DataRow("GUID_File"), "").ToString)
                        ' The file name is the formatted GUID_File followed by the stored
                        ' extension, for example the GUID plus ".jpg".
                        PictureFileName = PictureFileName & NZ(DataRow("FileExtension"), "")

                        WKB = _Cloud.FileFromServer(PictureFileName, _ServerUserName, _ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing))

                        ' GetFullPath resolves ".." parts, so a name such as "..\x" ends up
                        ' outside the picture folder and fails the StartsWith test. The length
                        ' test rejects a target equal to the folder itself. Nothing is written
                        ' when the service returns Nothing, and an existing file then stays as it
                        ' is.
                        Dim sPictureTarget As String = Path.GetFullPath(sPictureFullName & "" & PictureFileName)
                        Dim sPictureBase As String = Path.GetFullPath(sPictureFullName)

                        If WKB IsNot Nothing AndAlso sPictureTarget.StartsWith(sPictureBase, StringComparison.OrdinalIgnoreCase) AndAlso sPictureTarget.Length > sPictureBase.Length Then
                            ' The old file is removed first because FileMode.CreateNew throws when
                            ' the file already exists.
                            If File.Exists(sPictureTarget) Then
                                File.Delete(sPictureTarget)
                            End If
                            If Not (File.Exists(sPictureTarget)) Then
                                Dim bw As New BinaryWriter(File.Open(sPictureTarget, FileMode.CreateNew, FileAccess.ReadWrite))
                                bw.Write(WKB)
                                bw.Close()
                            End If
                        End If

                End Select

                ' --------------------------------------------------------------------
                ' Sperrstatus
                ' --------------------------------------------------------------------
                bRowLocked = False
                ' Rows of tblLockStatus are not looked up as locked items, since they are the lock
                ' records themselves.
                If CloudTable.CloudTable <> clsCloudTables.eCloudTables.tblLockStatus Then
                    bRowLocked = _App.NetObjects.LockItems.Item_Locked(GUIDString)
                End If

                ' The first statement copies an active lock type (above 0) into ID_LockType_Tmp
                ' when it differs. The second sets ID_LockType to 0 so the item counts as unlocked
                ' while it is written. The block after the clsBeobachtung step copies the saved
                ' value back.
                If bRowLocked = True Then
                    ' Sperrstatus vorhanden:
                    ' Sicherung des temporären Sperrstatus

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE GUID_Item=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True) & " AND ID_LockType <> ID_LockType_Tmp AND ID_LockType > 0", _CommandTimeOut, _App.Database.OLEDBTransaction)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                End If

                ' Date_Service is present only in service-sync results. An empty value and any
                ' date on or before 1 January 1900 are both treated as no date.
                If oDataset.Tables(0).Columns.Contains("Date_Service") Then

                    ' ----------------------------------------------------
                    ' Service Synchro:
                    ' ----------------------------------------------------

                    If NZ(DataRow("Date_Service"), "").ToString = "" Then
                        Date_Service = Nothing
                    ElseIf CDate(DataRow("Date_Service")) > New Date(1900, 1, 1) Then
                        Date_Service = CDate(DataRow("Date_Service"))
                    Else
                        Date_Service = Nothing
                    End If


                Else

                    ' ----------------------------------------------------
                    ' Cloud Synchro:
                    ' ----------------------------------------------------
                    Date_Service = Nothing

                End If

                ' Only tblDaten and tables whose cloud rows have a Flag_Deleted column can set
                ' this for the row.
                bIsDeleted = False

                Select Case CloudTable.CloudTable


                    Case clsCloudTables.eCloudTables.tblDaten

                        ' ---------------------------------------------------------
                        ' Sonderfall Registerakte
                        ' ---------------------------------------------------------

                        bIsDeleted = NZ(DataRow("Flag_Deleted"), 0)
                        bIstPapierkorb = NZ(DataRow("Flag_Trash"), 0)

                        ' A row the cloud does not flag as deleted is still treated as deleted
                        ' when IsInTrash reports its GUID.
                        If bIsDeleted = False Then
                            ' Nur Löschen, wenn nicht schon aus anderen Gründen "Gelöscht" oder "Papierkorb" 
                            If Me.IsInTrash(GUIDString) Then
                                bIsDeleted = True
                            End If
                        End If

                        ' Ist RegisterAkte vorhanden?
                        RowID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)
                        If RowID = 0 Then ' Nein, ggf. Papierkorb
                            RowID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)
                            If RowID > 0 Then
                                TableName = "tblTrash"
                            End If
                        End If

                    Case clsCloudTables.eCloudTables.tblDatenbankherkunft

                        ' tblDatenbankherkunft only counts the matching local rows and has no
                        ' deletion handling.
                        RowID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, CloudTable.GUID_FieldName, CloudTable.TableName, CloudTable.GUID_FieldName & "=" & FormatGUID(DataRow(CloudTable.GUID_FieldName).ToString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                    Case Else

                        RowID = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, CloudTable.GUID_FieldName, CloudTable.TableName, CloudTable.GUID_FieldName & "=" & FormatGUID(DataRow(CloudTable.GUID_FieldName).ToString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                        ' For a table whose local copy keeps no deletion flag, a deleted cloud row
                        ' is applied by removing the local row. RowID -1 sends it to the delete
                        ' branch instead of copying Flag_Deleted.
                        If DataRow.Table.Columns.Contains("Flag_Deleted") Then
                            bIsDeleted = NZ(DataRow("Flag_Deleted"), 0)
                            If bIsDeleted = True And CloudTable.HasFlagDeleted = False Then
                                ' Löschstatus soll nicht synchronisiert werden..
                                RowID = -1
                            End If
                        End If

                End Select


            Catch ex As Exception

                ' Number -7 marks a failure in the file download, the lock handling or the
                ' analysis of the row.
                If _App.Database.HasTransaction Then
                    _App.Database.RollbackTransaction()
                End If

                _SyncErrorMessage = ex.Message
                _SyncErrorNumber = -7
                _SyncErrorSource = "DownloadDataFromCloudCompleted"
                RaiseEvent SyncErrorIntern()

                bIstOK = False
                Return bIstOK

            End Try


            ' A deleted cloud row with no local copy goes to the delete branch instead of being
            ' inserted. Example: Flag_Deleted 1 and count 0 gives RowID -1, so the DELETE matches
            ' nothing but the download watermark can still advance.
            If bIsDeleted And RowID = 0 Then
                RowID = -1
            End If

            ' RowID 0 inserts, a positive count updates, and -1 deletes. A count above 1 also
            ' updates, and the update's WHERE on the GUID then changes all of the matching rows.
            If RowID = 0 Then

                ' --------------------------------------
                ' Zeile anfügen
                ' --------------------------------------
                Try

                    oCommand = _App.Database.OLEDBConnection.CreateCommand
                    oStringValue = New StringBuilder
                    oStringValues = New StringBuilder
                    ' Column names and values go into two builders that are joined at the end,
                    ' giving for example "INSERT INTO t (a,b) VALUES (1,'x')".
                    oStringValue.Append("INSERT INTO " & TableName & " (")
                    oStringValues.Append(") VALUES (")

                    nCountRow = 0

                    For Each col As System.Data.DataColumn In oLocalDataset.Tables(0).Columns
                        ' The marker value means the column is left out of the statement. Each
                        ' case below replaces it only when the column should be written.
                        sValue = "-#-#-#-#-"
                        sFieldname = col.ColumnName

                        Select Case col.ColumnName.ToUpper
                            ' These columns are never copied from the cloud row and are left out
                            ' of the INSERT.
                            Case "ID_Cloud".ToUpper, "Flag_LastImport".ToUpper, "xRef".ToUpper, "yRef".ToUpper, "sFeature".ToUpper, "UpdateRef".ToUpper, "Rechtswert".ToUpper, "Hochwert".ToUpper, "GEOM".ToUpper, "oGeometrie".ToUpper
                                sValue = "-#-#-#-#-"

                            ' Every inserted row gets Flag_Service 1 and Flag_BatBaseDataValid 0,
                            ' whatever the cloud row holds.
                            Case "Flag_Service".ToUpper
                                sValue = "1"

                            Case "Flag_BatBaseDataValid".ToUpper
                                sValue = "0"

                            ' The local ID is read fresh for each insert as the highest existing
                            ' ID plus one, for example 41 gives 42. The cloud row's own ID value
                            ' is not used.
                            Case CloudTable.ID_FieldName.ToUpper
                                ' Vergeben einer LocalFieldID
                                nNewID = GetMaxID(TableName, CloudTable.ID_FieldName) + 1
                                sValue = nNewID

                            ' These three date columns are formatted with True as the third
                            ' FormatDate argument, while ordinary date columns further down pass
                            ' False.
                            Case "Date_Changed".ToUpper
                                If DataRow("Date_Changed") IsNot DBNull.Value Then
                                    Date_Changed = CDate(DataRow("Date_Changed"))
                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, True, False)
                                Else
                                    sValue = "NULL"
                                End If

                            ' Date_Service_Download takes the cloud Date_Service, and
                            ' Date_Service_Upload takes the cloud Date_Changed. Both read the
                            ' cloud column directly, so the cloud result must contain it whenever
                            ' the local table has the target column.
                            Case "Date_Service_Download".ToUpper
                                If DataRow("Date_Service") IsNot DBNull.Value Then
                                    Date_Changed = CDate(DataRow("Date_Service"))
                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, True, False)
                                Else
                                    sValue = "NULL"
                                End If

                            Case "Date_Service_Upload".ToUpper
                                If DataRow("Date_Changed") IsNot DBNull.Value Then
                                    Date_Changed = CDate(DataRow("Date_Changed"))
                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, True, False)
                                Else
                                    sValue = "NULL"
                                End If

                            ' The geometry bytes are not put into the SQL text. They are kept in
                            ' sBuffer and written by UpdateGeometry after the statement, keyed by
                            ' GUID_Ort. A read failure here raises SyncErrorIntern with -1 but
                            ' does not stop the row.
                            Case "WKB".ToUpper
                                ' ---------------------------------------------------------
                                ' Sonderfall Geometrie
                                ' ---------------------------------------------------------
                                If CloudTable.CloudTable = clsCloudTables.eCloudTables.tblGeometrie Then
                                    Try
                                        OrtGUID = DataRow("GUID_Ort").ToString
                                        If DataRow(col.ColumnName) IsNot DBNull.Value Then
                                            sBuffer = DataRow(col.ColumnName)
                                        End If
                                    Catch ex As Exception
                                        _SyncErrorMessage = ex.Message
                                        _SyncErrorNumber = -1
                                        _SyncErrorSource = "DownloadDataFromCloudCompleted"
                                        RaiseEvent SyncErrorIntern()
                                    End Try
                                End If

                            Case Else
                                ' A local column that the cloud result lacks keeps the marker and
                                ' is left out.
                                If oDataset.Tables(0).Columns.Contains(col.ColumnName) Then
                                    If DataRow(col.ColumnName) Is DBNull.Value Then
                                        ' A NULL Boolean is written as 0 rather than NULL.
                                        Select Case col.DataType.Name.ToLower
                                            Case "Boolean".ToLower
                                                sValue = 0
                                            Case Else
                                                sValue = "NULL"
                                        End Select
                                    Else
                                        Select Case col.DataType.Name.ToLower
                                            Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                                                If DataRow(col.ColumnName) IsNot DBNull.Value Then
                                                    Date_Changed = CDate(DataRow(col.ColumnName))
                                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, False, False)
                                                Else
                                                    sValue = "NULL"
                                                End If
                                            Case "Int".ToLower, "Int32".ToLower
                                                ' Commas become dots so a number rendered as "3,5"
                                                ' under a comma-decimal culture becomes the SQL
                                                ' literal 3.5.
                                                sValue = DataRow(col.ColumnName).ToString.Replace(",", ".")
                                            Case "Double".ToLower, "Single".ToLower, "Decimal".ToLower
                                                sValue = DataRow(col.ColumnName).ToString.Replace(",", ".")
                                            Case "guid".ToLower
                                                sValue = FormatGUID(DataRow(col.ColumnName).ToString, _App.Database.OLEDBConnection, ",", True)
                                            Case "Boolean".ToLower
                                                sValue = FormatBoolean(NZ(DataRow(col.ColumnName), 0), _App.Database.OLEDBConnection)
                                            Case Else
                                                ' Every other type is quoted with single quotes
                                                ' doubled, so O'Hara becomes 'O''Hara'.
                                                sValue = "'" & DataRow(col.ColumnName).ToString.Replace("'", "''") & "'"
                                        End Select
                                    End If
                                End If
                        End Select

                        ' nCountRow only decides whether a comma goes before the next column and
                        ' value.
                        If sValue <> "-#-#-#-#-" Then

                            If nCountRow = 0 Then
                                oStringValue.Append(col.ColumnName)
                                oStringValues.Append(sValue)
                            Else
                                oStringValue.Append("," & col.ColumnName)
                                oStringValues.Append("," & sValue)
                            End If

                            nCountRow = nCountRow + 1
                        End If

                    Next
                    oStringValue.Append(oStringValues.ToString & ")")

                    oCommand.CommandText = oStringValue.ToString
                    If _App.Database.HasTransaction Then
                        oCommand.Transaction = _App.Database.OLEDBTransaction
                    End If

                    ' The row must exist before UpdateGeometry writes its bytes. A failed geometry
                    ' write throws into the catch below and is reported as an insert failure.
                    oCommand.ExecuteNonQuery()

                    ' OrtGUID is set only for tblGeometrie rows whose local template has a WKB
                    ' column.
                    If OrtGUID.Trim <> "" Then
                        If Not UpdateGeometry(OrtGUID, sBuffer) Then Throw New Exception("Binärdaten konnten nicht geschrieben werden.")
                    End If

                Catch ex As Exception

                    ' Number -2 marks a failed insert or geometry write for a new row.
                    If _App.Database.HasTransaction Then
                        _App.Database.RollbackTransaction()
                    End If

                    _SyncErrorMessage = ex.Message
                    _SyncErrorNumber = -2
                    _SyncErrorSource = "DownloadDataFromCloudCompleted"
                    RaiseEvent SyncErrorIntern()

                    bIstOK = False
                    Return bIstOK

                End Try

            ElseIf RowID > 0 Then

                ' --------------------------------------
                ' Zeile korrigieren
                ' --------------------------------------
                Try

                    oCommand = _App.Database.OLEDBConnection.CreateCommand
                    oStringValue = New StringBuilder
                    ' The statement takes the form "UPDATE t SET a=1,b='x' WHERE guidfield =
                    ' guid".
                    oStringValue.Append("UPDATE " & TableName & " SET ")

                    nCountRow = 0

                    For Each col As System.Data.DataColumn In oLocalDataset.Tables(0).Columns
                        sValue = "-#-#-#-#-"

                        Select Case col.ColumnName.ToUpper
                            ' The GUID, the local ID, Flag_Visible and the same local-only columns
                            ' as in the insert are never overwritten, so an update keeps the local
                            ' identity and visibility. Unlike the insert, Flag_Service is copied
                            ' from the cloud row here when it is present.
                            Case CloudTable.GUID_FieldName.ToUpper, "ID_Cloud".ToUpper, CloudTable.ID_FieldName.ToUpper, "Flag_Visible".ToUpper, "Flag_LastImport".ToUpper, "xRef".ToUpper, "yRef".ToUpper, "sFeature".ToUpper, "UpdateRef".ToUpper, "Rechtswert".ToUpper, "Hochwert".ToUpper, "GEOM".ToUpper, "oGeometrie".ToUpper
                                sValue = "-#-#-#-#-"

                            Case "Date_Changed".ToUpper
                                If DataRow("Date_Changed") IsNot DBNull.Value Then
                                    Date_Changed = CDate(DataRow("Date_Changed"))
                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, True, False)
                                Else
                                    sValue = "NULL"
                                End If

                            Case "Date_Service_Download".ToUpper
                                If DataRow("Date_Service") IsNot DBNull.Value Then
                                    Date_Changed = CDate(DataRow("Date_Service"))
                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, True, False)
                                Else
                                    sValue = "NULL"
                                End If

                            Case "Date_Service_Upload".ToUpper
                                If DataRow("Date_Changed") IsNot DBNull.Value Then
                                    Date_Changed = CDate(DataRow("Date_Changed"))
                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, True, False)
                                Else
                                    sValue = "NULL"
                                End If

                            Case "WKB".ToUpper
                                ' ---------------------------------------------------------
                                ' Sonderfall Geometrie
                                ' ---------------------------------------------------------
                                If CloudTable.CloudTable = clsCloudTables.eCloudTables.tblGeometrie Then
                                    Try

                                        OrtGUID = DataRow("GUID_Ort").ToString
                                        If DataRow(col.ColumnName) IsNot DBNull.Value Then
                                            sBuffer = DataRow(col.ColumnName)
                                        End If

                                    Catch ex As Exception

                                        _SyncErrorMessage = ex.Message
                                        _SyncErrorNumber = -1
                                        _SyncErrorSource = "DownloadDataFromCloudCompleted"
                                        RaiseEvent SyncErrorIntern()

                                    End Try
                                End If

                            Case Else

                                If oDataset.Tables(0).Columns.Contains(col.ColumnName) Then

                                    If DataRow(col.ColumnName) Is DBNull.Value Then
                                        Select Case col.DataType.Name.ToLower
                                            Case "Boolean".ToLower
                                                sValue = 0
                                            Case Else
                                                sValue = "NULL"
                                        End Select
                                    Else
                                        Select Case col.DataType.Name.ToLower
                                            Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                                                If DataRow(col.ColumnName) IsNot DBNull.Value Then
                                                    Date_Changed = CDate(DataRow(col.ColumnName))
                                                    sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, False, False)
                                                Else
                                                    sValue = "NULL"
                                                End If
                                            Case "Int".ToLower, "Int32".ToLower
                                                sValue = DataRow(col.ColumnName).ToString.Replace(",", ".")
                                            Case "Double".ToLower, "Single".ToLower, "Decimal".ToLower
                                                sValue = DataRow(col.ColumnName).ToString.Replace(",", ".")
                                            Case "guid".ToLower
                                                sValue = FormatGUID(DataRow(col.ColumnName).ToString, _App.Database.OLEDBConnection, ",", True)
                                            Case "Boolean".ToLower
                                                sValue = FormatBoolean(NZ(DataRow(col.ColumnName), 0), _App.Database.OLEDBConnection)
                                            Case Else
                                                sValue = "'" & DataRow(col.ColumnName).ToString.Replace("'", "''") & "'"
                                        End Select
                                    End If

                                Else

                                    ' Feld nicht Synchronisieren - Feld existiert nicht in lokaler Datenbank!
                                    ' Evtl. liegt lokale DB auf Version < Sync DB

                                    sValue = "-#-#-#-#-"

                                End If

                        End Select


                        ' As in the insert, the counter only controls the comma between
                        ' assignments.
                        If sValue <> "-#-#-#-#-" Then

                            If nCountRow = 0 Then
                                oStringValue.Append(col.ColumnName & "=" & sValue)
                                nCountRow = nCountRow + 1
                            Else
                                oStringValue.Append("," & col.ColumnName & "=" & sValue)
                            End If
                        End If

                    Next col

                    ' The WHERE clause matches on the GUID, so every local row with that GUID is
                    ' changed.
                    sValue = NZ(DataRow(CloudTable.GUID_FieldName).ToString, "")
                    oStringValue.Append(" WHERE " & CloudTable.GUID_FieldName & " = " & FormatGUID(sValue, _App.Database.OLEDBConnection, ",", True))

                    oCommand.CommandText = oStringValue.ToString
                    If _App.Database.HasTransaction Then
                        oCommand.Transaction = _App.Database.OLEDBTransaction
                    End If
                    oCommand.ExecuteNonQuery()

                    If OrtGUID.Trim <> "" Then
                        If Not UpdateGeometry(OrtGUID, sBuffer) Then Throw New Exception("Binärdaten konnten nicht geschrieben werden.")
                    End If

                Catch ex As Exception

                    If _App.Database.HasTransaction Then
                        _App.Database.RollbackTransaction()
                    End If

                    _SyncErrorMessage = ex.Message
                    ' Number -4 marks a failed update or geometry write for an existing row.
                    _SyncErrorNumber = -4
                    _SyncErrorSource = "DownloadDataFromCloudCompleted"
                    RaiseEvent SyncErrorIntern()

                    bIstOK = False
                    Return bIstOK

                End Try

            Else

                ' --------------------------------------
                ' Zeile löschen
                ' --------------------------------------
                Try

                    Select Case CloudTable.CloudTable

                        Case clsCloudTables.eCloudTables.tblDaten

                            ' A tblDaten item is removed from both tblDaten and tblTrash, because
                            ' it may sit in either one.
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDaten WHERE " & CloudTable.GUID_FieldName & "=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblTrash WHERE " & CloudTable.GUID_FieldName & "=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                            ' The download watermark advances only when the local table has a
                            ' Date_Service_Download column and the cloud Date_Service is set. Wert
                            ' holds ticks as text and is raised only by a newer date: stored 100
                            ' and row 150 gives 150, while row 90 leaves 100. A missing or
                            ' non-numeric Wert leads to an INSERT of a new parameter row.
                            For Each col As System.Data.DataColumn In oLocalDataset.Tables(0).Columns
                                Select Case col.ColumnName.ToUpper
                                    Case "Date_Service_Download".ToUpper
                                        If DataRow("Date_Service") IsNot DBNull.Value Then
                                            Date_Changed = CDate(DataRow("Date_Service"))
                                            sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, False, False)
                                            Value_max = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wert", "tblParameter", "ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction), "")
                                            If IsNumeric(Value_max) Then
                                                If Date_Changed.Value.Ticks > CLng(Value_max) Then
                                                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblParameter SET Wert='" & Date_Changed.Value.Ticks & "' WHERE ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction)
                                                End If
                                            Else
                                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblParameter (ID_Parameter,Parameter,Wert) VALUES (" & CloudTable.ID_Parameter & ",'Date_Service_Download','" & Date_Changed.Value.Ticks & "')", _CommandTimeOut, _App.Database.OLEDBTransaction)
                                            End If
                                        End If
                                End Select
                            Next

                        Case Else

                            ' Other tables delete from TableName, which for these rows is the
                            ' configured table.
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM " & TableName & " WHERE " & CloudTable.GUID_FieldName & "=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                            For Each col As System.Data.DataColumn In oLocalDataset.Tables(0).Columns
                                Select Case col.ColumnName.ToUpper
                                    Case "Date_Service_Download".ToUpper
                                        If DataRow("Date_Service") IsNot DBNull.Value Then
                                            Date_Changed = CDate(DataRow("Date_Service"))
                                            sValue = FormatDate(Date_Changed, _App.Database.OLEDBConnection, False, False)
                                            Value_max = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wert", "tblParameter", "ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction), "")
                                            If IsNumeric(Value_max) Then
                                                If Date_Changed.Value.Ticks > CLng(Value_max) Then
                                                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblParameter SET Wert='" & Date_Changed.Value.Ticks & "' WHERE ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction)
                                                End If
                                            Else
                                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblParameter (ID_Parameter,Parameter,Wert) VALUES (" & CloudTable.ID_Parameter & ",'Date_Service_Download','" & Date_Changed.Value.Ticks & "')", _CommandTimeOut, _App.Database.OLEDBTransaction)
                                            End If
                                        End If
                                End Select
                            Next

                    End Select

                    ' GUIDString is cleared after a delete, so the clsBeobachtung step below skips
                    ' rows removed here.
                    GUIDString = ""

                Catch ex As Exception

                    If _App.Database.HasTransaction Then
                        _App.Database.RollbackTransaction()
                    End If

                    _SyncErrorMessage = ex.Message
                    ' This -6 marks a failed delete or watermark write. The template failure above
                    ' uses the same number.
                    _SyncErrorNumber = -6
                    _SyncErrorSource = "DownloadDataFromCloudCompleted"
                    RaiseEvent SyncErrorIntern()

                    bIstOK = False
                    Return bIstOK

                End Try

            End If

            ' --------------------------------------
            ' GUID in Registerakte?
            ' --------------------------------------

            Try

                ' For tblDaten rows a deleted item with a GUID still set is deleted through
                ' clsBeobachtung, which happens when it went through the update branch. A trashed
                ' item is stored with Flag_Trash True, and any other item with Flag_Trash False.
                Select Case CloudTable.CloudTable

                    Case clsCloudTables.eCloudTables.tblDaten

                        If bIsDeleted Then ' Löschen
                            If Not GUIDString.Trim = "" Then
                                oBeobachtung = New clsBeobachtung(_App, GUIDString)
                                oBeobachtung.Delete()

                            End If
                        ElseIf bIstPapierkorb Then

                            oBeobachtung = New clsBeobachtung(_App, GUIDString)
                            oBeobachtung.Flag_Trash = True
                            oBeobachtung.Store(True)

                        Else

                            oBeobachtung = New clsBeobachtung(_App, GUIDString)
                            oBeobachtung.Flag_Trash = False
                            oBeobachtung.Store(True)


                        End If

                End Select

            Catch ex As Exception

                If _App.Database.HasTransaction Then
                    _App.Database.RollbackTransaction()
                End If

                _SyncErrorMessage = ex.Message
                ' Number -5 marks a failure in the clsBeobachtung follow-up.
                _SyncErrorNumber = -5
                _SyncErrorSource = "DownloadDataFromCloudCompleted"
                RaiseEvent SyncErrorIntern()

                bIstOK = False
                Return bIstOK

            End Try

            ' The lock type parked in ID_LockType_Tmp before the write is copied back into
            ' ID_LockType.
            If bRowLocked = True Then

                ' Sperrstatus vorhanden:
                ' Rücksetzen des temporären Sperrstatus
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item=" & FormatGUID(GUIDString, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

            End If

        Next

        ' True is reached only when every row passed all of the steps that end the batch on
        ' failure.
        Return True

    End Function

#End Region

End Class
