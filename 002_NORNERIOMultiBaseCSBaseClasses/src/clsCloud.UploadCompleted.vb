' After the cloud confirms an upload batch, marks the confirmed rows locally as uploaded by
' copying each row's Date_Changed into Date_Service_Upload. The keys come from the first table of
' the returned dataset. Each row raises _NumUploaded by one and adds one formatted GUID to a
' comma-separated list, which feeds the SQL IN clauses. For tblDaten/tblTrash and tblGeometrie,
' the matching tblLockStatus rows are set to type 0 while the upload date is written, then given
' back their saved type. Failures are not rethrown: they are stored in the sync error fields and
' announced through SyncErrorIntern.
#Region "Imports"

Imports NORNERIO.Standard.Components
Imports System.Data.OleDb
Imports System.Text
Imports System.Windows.Forms

#End Region

Partial Public Class clsCloud
    Implements IDisposable

#Region "Methoden für Cloud Sync"

    ''' <summary>
    ''' Table selects both the key column and the target table, and indexes _CloudTables for the log
    ''' text. Any table without a Case below is ignored: nothing is written and nothing is counted.
    ''' </summary>
    Private Sub UploadDataToCloudCompleted(oDataset As DataSet, Table As clsCloudTables.eCloudTables)
        Try
            ' A missing dataset or an empty result returns at once, with no database access and no
            ' change to _NumUploaded.
            If oDataset Is Nothing Then Exit Sub
            If oDataset.Tables(0) Is Nothing Then Exit Sub
            If oDataset.Tables(0).Rows.Count = 0 Then Exit Sub
            If Not oDataset.Tables(0) Is Nothing Then Me.LogDetailIntern("SendDataCompleted (" & _CloudTables(Table).TableName.ToString & ", ResultDS: " & oDataset.Tables(0).Rows.Count & ")")

            Dim sList As New StringBuilder

            ' Every command below runs on the shared connection, so it is opened here when needed.
            ' The method does not close it afterwards.
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            Select Case Table
                Case clsCloudTables.eCloudTables.tblTrash, clsCloudTables.eCloudTables.tblDaten
                    ' The list is built without a trailing comma: the first key is appended bare
                    ' and each later key gets a leading comma. With keys A, B and C the result is
                    ' "A,B,C", which fits straight into IN (...). The same pattern repeats in
                    ' every Case below.
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            ' Each raw key is passed through FormatGUID with the connection to
                            ' produce the literal that the IN list uses. Any column read from the
                            ' rows must exist in the returned table, or Item throws and control
                            ' goes to the Catch.
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Daten").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Daten").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        ' The counter rises per returned row before any UPDATE runs. A later SQL
                        ' failure therefore still leaves these rows counted.
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This step saves the current lock type of every non-deleted lock row
                        ' whose saved copy differs, not only the rows for the uploaded items. It
                        ' must run before the zeroing update, otherwise the restore would copy
                        ' back stale Tmp values. Example: ID_LockType 3 with Tmp 1 becomes Tmp 3
                        ' here, is zeroed, and is restored to 3. A row already at type 0 fails the
                        ' "> 0" test and keeps its old Tmp.
                        Dim oCmd = New OleDbCommand("UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE ID_Locktype_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted = 0", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                        ' A lock switched off (type 0, kept in ID_LockType_Tmp) stays off: the
                        ' restore at the end of this block leaves it out.
                        Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item IN (" & sList.ToString & ") AND Flag_Deleted = 0")
                        ' The lock rows of the uploaded items are held at type 0 only for the span
                        ' of the two upload-date updates that follow.
                        oCmd = New OleDbCommand("UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item IN (" & sList.ToString & ") AND Flag_Deleted = 0", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                        ' Both tblDaten and tblTrash are updated with the same key list, whichever
                        ' of the two tables was uploaded. Any row in either table with one of
                        ' these GUID_Daten values is marked. Each row receives its own
                        ' Date_Changed, so a later edit that moves Date_Changed makes the two
                        ' dates differ again.
                        oCmd = New OleDbCommand("UPDATE tblDaten SET Date_Service_Upload=Date_Changed WHERE GUID_Daten IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                        oCmd = New OleDbCommand("UPDATE tblTrash SET Date_Service_Upload=Date_Changed WHERE GUID_Daten IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                        ' This restores the saved type for the same items. Example: a row with
                        ' ID_LockType 0 and Tmp 2 was skipped by the save step. Without sKeepOff
                        ' this update would turn it back on as type 2.
                        oCmd = New OleDbCommand("UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item IN (" & sList.ToString & ") AND Flag_Deleted = 0" & sKeepOff, _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If
                ' The plain tables, from here through tblLiteratur, only copy Date_Changed into
                ' Date_Service_Upload for their own key column. No lock rows are touched.
                Case clsCloudTables.eCloudTables.tblAufnahme
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Aufnahme").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Aufnahme").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This is the same IN-list pattern, keyed on GUID_Aufnahme.
                        Dim oCmd = New OleDbCommand("UPDATE tblAufnahme SET Date_Service_Upload=Date_Changed WHERE GUID_Aufnahme IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If
                Case clsCloudTables.eCloudTables.tblBeobachter
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Beobachter").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Beobachter").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' Only rows whose GUID_Beobachter appears in the returned batch are
                        ' marked. Rows left out of the result keep their old upload date.
                        Dim oCmd = New OleDbCommand("UPDATE tblBeobachter SET Date_Service_Upload=Date_Changed WHERE GUID_Beobachter IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                Case clsCloudTables.eCloudTables.tblAtlas
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Atlas").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Atlas").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblAtlas rows by GUID_Atlas.
                        Dim oCmd = New OleDbCommand("UPDATE tblAtlas SET Date_Service_Upload=Date_Changed WHERE GUID_Atlas IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                Case clsCloudTables.eCloudTables.tblHerkunft
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Herkunft").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Herkunft").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblHerkunft rows by GUID_Herkunft.
                        Dim oCmd = New OleDbCommand("UPDATE tblHerkunft SET Date_Service_Upload=Date_Changed WHERE GUID_Herkunft IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                Case clsCloudTables.eCloudTables.tblSammlung
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Sammlung").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Sammlung").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblSammlung rows by GUID_Sammlung.
                        Dim oCmd = New OleDbCommand("UPDATE tblSammlung SET Date_Service_Upload=Date_Changed WHERE GUID_Sammlung IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                Case clsCloudTables.eCloudTables.tblDatenbankherkunft
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Datenbankherkunft").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Datenbankherkunft").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblDatenbankherkunft rows by GUID_Datenbankherkunft.
                        Dim oCmd = New OleDbCommand("UPDATE tblDatenbankherkunft SET Date_Service_Upload=Date_Changed WHERE GUID_Datenbankherkunft IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                ' Geometry rows are keyed on GUID_Ort. They get the same save, zero, mark and
                ' restore sequence on tblLockStatus as the tblDaten case, with GUID_Ort values
                ' matched against GUID_Item.
                Case clsCloudTables.eCloudTables.tblGeometrie
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Ort").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Ort").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This repeats the global save of lock types, and it must again precede
                        ' the zeroing. Locks already at 0 keep their earlier Tmp value.
                        Dim oCmd = New OleDbCommand("UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE ID_Locktype_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted = 0", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                        Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item IN (" & sList.ToString & ") AND Flag_Deleted = 0")
                        oCmd = New OleDbCommand("UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item IN (" & sList.ToString & ") AND Flag_Deleted = 0", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                        ' Only tblGeometrie is marked here, while the lock rows of these items are
                        ' at type 0.
                        oCmd = New OleDbCommand("UPDATE tblGeometrie SET Date_Service_Upload=Date_Changed WHERE GUID_Ort IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                        ' This restores the saved lock types, leaving out the locks selected by
                        ' sKeepOff in the same way as the tblDaten case.
                        oCmd = New OleDbCommand("UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item IN (" & sList.ToString & ") AND Flag_Deleted = 0" & sKeepOff, _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                ' The key column is GUID_Bewertung, which does not follow the table name.
                Case clsCloudTables.eCloudTables.tblFFHBewertung
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Bewertung").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Bewertung").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblFFHBewertung rows by GUID_Bewertung.
                        Dim oCmd = New OleDbCommand("UPDATE tblFFHBewertung SET Date_Service_Upload=Date_Changed WHERE GUID_Bewertung IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                Case clsCloudTables.eCloudTables.tblFiles
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_File").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_File").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblFiles rows by GUID_File.
                        Dim oCmd = New OleDbCommand("UPDATE tblFiles SET Date_Service_Upload=Date_Changed WHERE GUID_File IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                Case clsCloudTables.eCloudTables.tblMonitoringDaten
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_MonitoringDaten").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_MonitoringDaten").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblMonitoringDaten rows by GUID_MonitoringDaten.
                        Dim oCmd = New OleDbCommand("UPDATE tblMonitoringDaten SET Date_Service_Upload=Date_Changed WHERE GUID_MonitoringDaten IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                Case clsCloudTables.eCloudTables.tblLiteratur
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Literatur").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Literatur").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' This marks tblLiteratur rows by GUID_Literatur.
                        Dim oCmd = New OleDbCommand("UPDATE tblLiteratur SET Date_Service_Upload=Date_Changed WHERE GUID_Literatur IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If

                ' For lock rows themselves only the upload date is written, keyed on GUID_Item. No
                ' lock type is changed here.
                Case clsCloudTables.eCloudTables.tblLockStatus
                    For Each item In oDataset.Tables(0).Rows
                        If sList.ToString = "" Then
                            sList.Append(clsGlobalFunctions.FormatGUID(item.Item("GUID_Item").ToString, _App.Database.OLEDBConnection, ",", True))
                        Else
                            sList.Append("," & clsGlobalFunctions.FormatGUID(item.Item("GUID_Item").ToString, _App.Database.OLEDBConnection, ",", True))
                        End If
                        Me._NumUploaded = Me._NumUploaded + 1
                    Next

                    If Not sList.ToString.Trim = "" Then
                        ' Unlike the lock updates above, this has no Flag_Deleted filter, so
                        ' deleted lock rows in the batch are marked as well.
                        Dim oCmd = New OleDbCommand("UPDATE tblLockStatus SET Date_Service_Upload=Date_Changed WHERE GUID_Item IN (" & sList.ToString & ")", _App.Database.OLEDBConnection)
                        oCmd.ExecuteNonQuery()
                    End If
                ' Unhandled tables are left without any writes, and the rows returned for them are
                ' not counted.
                Case Else
            End Select

        Catch ex As Exception
            ' The event carries no arguments, so the message and source are stored first for
            ' handlers to read. Updates that ran before the failure stay in place.
            _SyncErrorMessage = ex.Message
            ' The error number is always 0 on this path, so handlers must rely on the message and
            ' the source to tell failures apart.
            _SyncErrorNumber = 0
            _SyncErrorSource = "UploadDataToCloudCompleted"
            ' The event is raised only after all three fields are set, so handlers see a
            ' consistent error.
            RaiseEvent SyncErrorIntern()
        End Try


    End Sub


#End Region

End Class
