' Copies rows of a cloud-dependent child table into the local database as the completion step of a
' download. The single function first reads the column layout of the local table. It then deletes
' every local child row belonging to each parent GUID in the download, and then writes each
' downloaded row as a hand-built INSERT whose column list follows that local layout. Around each
' delete and insert, the item's lock type in tblLockStatus is saved to ID_LockType_Tmp, set to
' zero and restored afterwards. Any failure rolls back the open transaction, records an error
' number and source, raises SyncErrorIntern and returns False.
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.GZip
Imports ICSharpCode.SharpZipLib.Checksums
Imports iTextSharp
Imports System.Web.Services
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Ressourcen16
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.TourExplorer.Tables
Imports NORNERIO.Standard.BaseClasses
Imports System.Net.Mail
Imports ICSharpCode.SharpZipLib.Core
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Topology
Imports System.Math


Partial Public Class clsCloud
    Implements IDisposable


#Region "Member Variables (Private)"
#End Region

#Region "Events"
#End Region

#Region "Private subs and functions"


#Region "Upload (clsAppTabLayout + ...)"


#Region "Dependent Tables"

    ''' <summary>
    ''' Returns True when there is nothing to do or every row was handled. Returns False after the
    ''' first failure, with _SyncErrorNumber set to -6 (schema read), -8 (delete), -7 (row filter)
    ''' or -2 (insert). The downloaded first table must contain the Parent_GUID_FieldName column,
    ''' and all statements run on the shared connection and, when one is open, its transaction.
    ''' </summary>
    Private Function DownloadDataFromCloudDependentCompleted(ByVal oDataset As DataSet, ByVal CloudDependentTable As clsCloudDependentTable) As Boolean

        ' Receives only the column layout of the local table; its first table decides which
        ' columns appear in each INSERT.
        Dim oResultDS As New DataSet
        Dim sFieldValue As String
        Dim ID_Data As Integer
        Dim HasTable As Boolean
        Dim sSQL As String
        Dim sThisGUID As String
        Dim sTN, sPN As String
        ' Parent GUIDs already cleared in the delete pass, stored trimmed and lower-cased so that
        ' the same parent written in different casing is cleared once.
        Dim MasterGUID As New List(Of String)

        sThisGUID = ""
        sTN = ""
        sPN = ""
        HasTable = False

        ' A missing or empty download counts as success, and no local rows are deleted.
        If oDataset Is Nothing Then
            Return True
        End If

        If oDataset.Tables(0).Rows.Count = 0 Then
            Return True
        End If
        Try
            If Not oDataset.Tables(0) Is Nothing Then
                LogDetailIntern("DownloadData (" & CloudDependentTable.TableName.ToString & ", ResultDS: " _
                                               & oDataset.Tables(0).Rows.Count & ")")
            End If

            ' Opens the shared connection if needed; it is not closed here, so the later steps and
            ' the caller keep using it.
            If Not _App.Database.IsConnectionOpen Then
                _App.Database.OLEDBConnection.Open()
            End If

            ' Get an empty Table Schema

            Select Case _App.Database.DBMS
                ' Each branch limits the query to at most one row, since only the column set is
                ' needed; only the syntax differs per DBMS.
                Case DBMSType.Oracle
                    sSQL = "SELECT * FROM " & CloudDependentTable.TableName & " WHERE ROWNUM < 2"

                Case DBMSType.SQLServer
                    sSQL = "SELECT TOP (1) * FROM " & CloudDependentTable.TableName

                Case Else
                    sSQL = "SELECT TOP 1 * FROM " & CloudDependentTable.TableName

            End Select


            Dim oSchemaCommand As New OleDbCommand(sSQL, _App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
            Dim oSchemaAdapter As New OleDbDataAdapter
            oSchemaAdapter.SelectCommand = oSchemaCommand
            ' Fill creates the schema table as Tables(0) even when the local table holds no rows.
            oSchemaAdapter.Fill(oResultDS)


        Catch ex As Exception
            ' Schema failures are reported with number -6 before any local data has been changed.
            If _App.Database.HasTransaction() Then
                _App.Database.RollbackTransaction()
            End If
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = -6
            _SyncErrorSource = "DownloadDataFromCloudDependentCompleted"
            RaiseEvent SyncErrorIntern()
            Return False
        End Try


        ' remove existing data on client

        Try
            ' All deletes finish before any insert, so downloaded rows sharing a parent are not
            ' removed by one another's delete.
            For Each Row As DataRow In oDataset.Tables(0).Rows

                sThisGUID = Standard.Components.clsGlobalFunctions.NZ(Row(CloudDependentTable.Parent_GUID_FieldName).ToString, "").ToString.Trim.ToLower

                ' Rows with a blank parent GUID are neither deleted nor recorded here.
                If Not sThisGUID.Trim = "" Then
                    If Not MasterGUID.Contains(sThisGUID) Then


                        ' reset lock status
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True) & " AND ID_LockType <> ID_LockType_Tmp AND ID_LockType > 0", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        ' SkipSwitchedOffLocks returns text that is appended to the restore
                        ' statement's WHERE clause, narrowing which lock rows get their saved type
                        ' back.
                        Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True))
                        ' The first UPDATE has already saved non-zero lock types into
                        ' ID_LockType_Tmp, so zeroing here lasts only until the restore below.
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                        ' Removes every local child row of this parent, including rows that the
                        ' download does not contain.
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM " & CloudDependentTable.TableName & " WHERE " & CloudDependentTable.Parent_GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                        MasterGUID.Add(sThisGUID)

                        ' restore lock status
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True) & sKeepOff, _CommandTimeOut, _App.Database.OLEDBTransaction)

                    End If
                End If

            Next

        Catch ex As Exception
            If _App.Database.HasTransaction() Then
                _App.Database.RollbackTransaction()
            End If
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = -8
            _SyncErrorSource = "DownloadDataFromCloudDependentCompleted"
            RaiseEvent SyncErrorIntern()
            Return False
        End Try

        ' Insert pass: each downloaded row is filtered, then written with a newly assigned local
        ' ID.
        For Each Row As DataRow In oDataset.Tables(0).Rows

            Try
                sTN = CloudDependentTable.TableName

                ' A blank table name skips every row, since the name comes from the same
                ' CloudDependentTable for all of them.
                If sTN.Trim = "" Then
                    Continue For
                End If

                sPN = CloudDependentTable.Parent_TableName

                ' Unlike in the delete pass, this GUID is not lower-cased; it is only passed
                ' through FormatGUID.
                sThisGUID = Standard.Components.clsGlobalFunctions.NZ(Row(CloudDependentTable.Parent_GUID_FieldName).ToString, "")

                ' For layer tables the decision rests on the class's default indexer and on
                ' tblTrash or tblDaten instead of the parent table; other types fall through to
                ' the parent-table check below.
                Select Case CloudDependentTable.CloudDependentTable
                    Case ClsCloudDependentTableType.tblLayers, ClsCloudDependentTableType.tblLayerLabeling
                        ' When Me(sThisGUID) yields True the row is skipped. Otherwise the row is
                        ' kept if its GUID appears in tblTrash or tblDaten, and skipped only when
                        ' it is found in neither.
                        If Not Me(sThisGUID) Then
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) = 0 And _
                                  _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then

                                Continue For
                            End If
                            ' Jumps past the parent-table check, since the parent was already
                            ' found in tblTrash or tblDaten.
                            GoTo EmptyRecord
                        Else
                            Continue For
                        End If

                    ' Same rule as the layer and labeling case above.
                    Case ClsCloudDependentTableType.tblLayerColumns
                        If Not Me(sThisGUID) Then
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) = 0 And _
                                  _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then

                                Continue For
                            End If
                            GoTo EmptyRecord
                        Else
                            Continue For
                        End If

                End Select

                ' Rows whose parent is absent from the local parent table are skipped, so no child
                ' row is inserted without its parent.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", sPN, CloudDependentTable.Parent_GUID_FieldName & "=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
                    Continue For
                End If

' Shared landing point for rows that passed the layer checks and for rows whose parent exists.
EmptyRecord:

            Catch ex As Exception
                ' Failures while checking a row are reported as -7.
                If _App.Database.HasTransaction() Then
                    _App.Database.RollbackTransaction()
                End If
                _SyncErrorMessage = ex.Message
                _SyncErrorNumber = -7
                _SyncErrorSource = "DownloadDataFromCloudDependentCompleted"
                RaiseEvent SyncErrorIntern()
                Return False
            End Try

            Try

                ' reset lock status
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True) & " AND ID_LockType <> ID_LockType_Tmp AND ID_LockType > 0", _CommandTimeOut, _App.Database.OLEDBTransaction)
                ' The same save, zero and restore sequence as in the delete pass, here wrapped
                ' around the INSERT.
                Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True))
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                Dim oCommand As OleDbCommand
                Dim sbSQL, sbValues As System.Text.StringBuilder
                Dim sField As String
                Dim iCount As Integer
                Dim oColumn As DataColumn

                oCommand = _App.Database.OLEDBConnection.CreateCommand

                sbSQL = New System.Text.StringBuilder
                sbValues = New System.Text.StringBuilder
                sbSQL.Append("INSERT INTO " & sTN & " (")
                sbValues.Append(") VALUES (")
                iCount = 0

                ' Columns come from the local schema, not the download, so extra downloaded
                ' columns are ignored.
                For Each oColumn In oResultDS.Tables(0).Columns



                    ' The marker means "leave this column out of the INSERT". It stays set when no
                    ' branch below assigns a value, for example for a local column absent from the
                    ' download, which then receives the database default.
                    sFieldValue = "-#-#-#-#-"

                    sField = oColumn.ColumnName

                    Select Case oColumn.ColumnName.ToUpper
                        ' Cloud bookkeeping, reference and geometry columns are never copied from
                        ' the download.
                        Case "ID_Cloud".ToUpper, "Flag_LastImport".ToUpper, "xRef".ToUpper, "yRef".ToUpper, "sFeature".ToUpper, "UpdateRef".ToUpper, "Rechtswert".ToUpper, "Hochwert".ToUpper, "GEOM".ToUpper, "oGeometrie".ToUpper
                            sFieldValue = "-#-#-#-#-"
                            Continue For

                    End Select

                    If oColumn.ColumnName.ToUpper = CloudDependentTable.ID_FieldName.ToUpper Then
                        ' The local ID is assigned anew rather than copied: if GetMaxID returns
                        ' 41, this row is inserted with 42.
                        ID_Data = GetMaxID(CloudDependentTable.TableName, CloudDependentTable.ID_FieldName) + 1
                        sFieldValue = ID_Data

                    ElseIf oColumn.ColumnName.ToUpper = "ID_Daten".ToUpper Then
                        ' ID_Daten is looked up in the local parent table by GUID, so it follows
                        ' the local numbering.
                        sFieldValue = GetIDFromGUID(sPN, "GUID_Daten", sThisGUID, "ID_Daten")

                    ElseIf oDataset.Tables(0).Columns.Contains(oColumn.ColumnName) Then

                        Dim dValue As System.Nullable(Of DateTime)
                        ' Null Boolean values are written as 0 rather than NULL; every other null
                        ' is written as SQL NULL.
                        If Row(oColumn.ColumnName) Is DBNull.Value Then
                            Select Case oColumn.DataType.Name.ToLower
                                Case "Boolean".ToLower
                                    sFieldValue = 0
                                Case Else
                                    sFieldValue = "NULL"
                            End Select
                        Else
                            Select Case oColumn.DataType.Name.ToLower
                                Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                                    If Not Row(oColumn.ColumnName) Is DBNull.Value Then
                                        dValue = CType(Row(oColumn.ColumnName), DateTime)
                                        sFieldValue = Standard.Components.clsGlobalFunctions.FormatDate(dValue, _App.Database.OLEDBConnection, False, False)
                                    Else
                                        sFieldValue = "NULL"
                                    End If
                                Case "Int".ToLower, "Int32".ToLower
                                    ' Decimal commas are turned into points for the SQL literal: a
                                    ' value printed as 3,5 under a German culture becomes 3.5.
                                    sFieldValue = Row(oColumn.ColumnName).ToString.Replace(",", ".")
                                Case "Double".ToLower, "Single".ToLower, "Decimal".ToLower
                                    sFieldValue = Row(oColumn.ColumnName).ToString.Replace(",", ".")
                                Case "guid".ToLower
                                    ' GUID and date literals are formatted for the connection's
                                    ' database so that the same code serves each DBMS.
                                    sFieldValue = Standard.Components.clsGlobalFunctions.FormatGUID(Row(oColumn.ColumnName).ToString, _App.Database.OLEDBConnection, ",", True)
                                Case "Boolean".ToLower
                                    sFieldValue = Standard.Components.clsGlobalFunctions.FormatBoolean(Standard.Components.clsGlobalFunctions.NZ(Row(oColumn.ColumnName), 0), _App.Database.OLEDBConnection)
                                Case Else
                                    ' Any other type is quoted with embedded quotes doubled, so
                                    ' it's becomes 'it''s'.
                                    sFieldValue = "'" & Row(oColumn.ColumnName).ToString.Replace("'", "''") & "'"
                            End Select
                        End If
                    End If

                    ' iCount keeps the first included column free of a leading comma in both
                    ' lists.
                    If sFieldValue <> "-#-#-#-#-" Then
                        If iCount = 0 Then
                            sbSQL.Append(oColumn.ColumnName)
                            sbValues.Append(sFieldValue)
                        Else
                            sbSQL.Append("," & oColumn.ColumnName)
                            sbValues.Append("," & sFieldValue)
                        End If
                        iCount += 1
                    End If

                Next

                ' Joins the column list and the value list, giving for example INSERT INTO t (a,b)
                ' VALUES (1,'x').
                sbSQL.Append(sbValues.ToString & ")")

                oCommand.CommandText = sbSQL.ToString

                ' The command joins the open transaction so that a later failure also undoes this
                ' insert.
                If _App.Database.HasTransaction Then
                    oCommand.Transaction = _App.Database.OLEDBTransaction
                End If
                ' Runs once per downloaded row; a failure stops the loop, and earlier writes are
                ' undone only if a transaction is open.
                oCommand.ExecuteNonQuery()

                ' restore lock status
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(sThisGUID, _App.Database.OLEDBConnection, ",", True) & sKeepOff, _CommandTimeOut, _App.Database.OLEDBTransaction)

            Catch ex As Exception
                If _App.Database.HasTransaction() Then
                    _App.Database.RollbackTransaction()
                End If
                _SyncErrorMessage = ex.Message
                ' Insert failures, including failures while restoring the lock status, are
                ' reported as -2.
                _SyncErrorNumber = -2
                _SyncErrorSource = "DownloadDataFromCloudDependentCompleted"
                RaiseEvent SyncErrorIntern()
                Return False
            End Try

        Next

        ' Reached when every row was either written or skipped by the filters.
        Return True

    End Function


#End Region

#End Region

#End Region

End Class
