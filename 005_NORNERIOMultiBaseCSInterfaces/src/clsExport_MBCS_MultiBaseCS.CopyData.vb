' Copies exported rows into one of three targets, chosen by the caller and by the export type: an
' XML dataset collection, an online storage buffer, or a SQL Server Compact result set. It also
' collects GUID lists of central observers and of rows flagged as deleted. CopyDataToStorage
' buffers rows in Me.Storage and, once more than 250 are held, calls SendDataRowsToServer, which
' sends only for ONLINE exports. CopyData writes a row field by field through SetValue_MBCE,
' passing marker strings for an ID already set or for a column that should become null. Failures
' are rethrown wrapped in German-message exceptions, with the original kept as the inner
' exception.
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses.strDatasetValue
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports TaskDialogInterop
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Friend Class clsExport_MBCS_MultiBaseCS


    ''' <summary>
    ''' Passed as the source name to AddErrorLog when CopyData logs an error.
    ''' </summary>
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    'fehlerhandling

    Private Sub AddZentralen(ByRef GUIDs As clsGUIDCollection)
        ' The enum value is cast to Integer and concatenated, so the IN list holds exactly one
        ' person type. The query runs on the application's shared OLE DB connection and
        ' transaction.
        Dim oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Beobachter AS GUID_Beobachter FROM tblBeobachter WHERE ID_Personentyp IN (" & CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp.BirdBase_Zentrale) & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' Appends to the caller's collection rather than replacing it, so GUIDs from earlier calls
        ' stay in it.
        GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Beobachter")
    End Sub

    ''' <summary>
    ''' Appends the GUIDs of soft-deleted rows (Flag_Deleted=1) for the given table; any table not
    ''' listed in the Select Case adds nothing.
    ''' </summary>
    Private Sub AddDeletedItems(ByVal Table As clsTables.eTables, ByRef GUIDs As clsGUIDCollection)
        Dim oDataSet As DataSet

        Select Case Table

            ' Each case selects the table's GUID column aliased to its own name, so that
            ' AddDataTable can read it by the same name passed as its second argument.
            Case clsTables.eTables.tblGeometrie
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Ort")

            Case clsTables.eTables.tblRegionen
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Region AS GUID_Region FROM tblRegionen WHERE Flag_Deleted=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Region")

            Case clsTables.eTables.tblBeobachter
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Beobachter AS GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Beobachter")

            Case clsTables.eTables.tblHerkunft
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Herkunft AS GUID_Herkunft FROM tblHerkunft WHERE Flag_Deleted=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Herkunft")

            Case clsTables.eTables.tblSammlung
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Sammlung AS GUID_Sammlung FROM tblSammlung WHERE Flag_Deleted=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Sammlung")

            Case clsTables.eTables.tblAtlas
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Atlas AS GUID_Atlas FROM tblAtlas WHERE Flag_Deleted=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Atlas")

            Case clsTables.eTables.tblLiteratur
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteratur WHERE Flag_Deleted=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                GUIDs.AddDataTable(oDataSet.Tables(0), "GUID_Literatur")

        End Select

    End Sub

    ''' <summary>
    ''' For any export type other than ONLINE this returns True without sending, so callers can
    ''' treat non-online exports as success.
    ''' </summary>
    Private Function SendDataRowsToServer(ByVal Table As clsTables.eTables) As Boolean

        Try

            ' This parses as (ExportType = ONLINE) = False. For example, an MBCE export gives
            ' False = False, which is True, so the method returns early.
            If Me.ExportType = eExportType.ONLINE = False Then Return True

            Dim oTable As New clsTable(Table)
            Return Me.Storage.SendDataRowsToServer(oTable, Me.Properties.MBCSStorage_ID_Storage)

        Catch ex As Exception
            ' The original exception is kept as InnerException.
            Throw New Exception("Daten konnten nicht erfolgreich an den Online-Speicher gesendet werden.", ex)
        End Try

    End Function

    ''' <summary>
    ''' Writes the ID and override values into the passed DataRow itself, so the caller's row is
    ''' changed as well. Columns the row's table lacks are ignored silently.
    ''' </summary>
    Private Function CopyDataToXML(ByRef oRow As DataRow,
                                   TableName As String,
                                   Optional ID_FieldName As String = "",
                                   Optional ID_Value As Integer = 0,
                                   Optional SetValues As Dictionary(Of String, String) = Nothing) As Boolean

        'ID setzen
        If ID_FieldName.Trim <> "" Then
            ' The ID is written only when a non-blank field name is given and the column exists;
            ' with the default "" the row keeps its own ID.
            If oRow.Table.Columns.Contains(ID_FieldName) Then oRow(ID_FieldName) = ID_Value
        End If

        'Werte überschreiben
        If SetValues IsNot Nothing Then
            ' Override values are strings assigned into typed columns, so the DataRow converts
            ' them and throws if a value does not fit the column type.
            For Each key In SetValues.Keys

                'Spalte überschreiben
                If oRow.Table.Columns.Contains(key) Then oRow(key) = SetValues(key)

            Next
        End If

        'XML-Dataset
        Return _XMLDatasets.AddDataRow(TableName, oRow)


    End Function

    ''' <summary>
    ''' Returns False when AddDataRowToStorage reports a negative count or a send fails. Rows left
    ''' in the buffer at 250 or fewer are not sent here.
    ''' </summary>
    Private Function CopyDataToStorage(ByRef oRow As DataRow, ByRef Table As clsTables.eTables, Optional ID_FieldName As String = "", Optional ID_Value As Integer = 0, Optional SetValues As Dictionary(Of String, String) = Nothing) As Boolean

        Try
            'In Online-Storage kopieren
            Dim rowcount = Me.Storage.AddDataRowToStorage(oRow, Table, ID_FieldName, ID_Value, SetValues)

            'Fehler
            If rowcount < 0 Then

                ' A negative count from AddDataRowToStorage is treated as failure without
                ' throwing.
                Return False

            ElseIf rowcount > 250 Then

                'Datenmenge senden
                If Me.SendDataRowsToServer(Table) = False Then Return False
                ' Once the buffer holds more than 250 rows (251 or more), it is sent and then
                ' cleared so the next batch starts empty. The buffer is cleared only after a
                ' successful send.
                Me.Storage.ClearDataset(Table)

            End If

            ' Also returned while the buffer is below the threshold; at a count of 100, for
            ' example, nothing is sent.
            Return True

        Catch ex As Exception
            ' Exceptions already wrapped by SendDataRowsToServer get wrapped a second time here.
            Throw New Exception("Daten konnten nicht erfolgreich in den Online-Speicher kopiert werden.", ex)
        End Try

    End Function

    ''' <summary>
    ''' Only MBCE and MBCEX exports write a record; any other type returns True without writing. The
    ''' Finally block sets the caller's ByRef record to Nothing, so each call needs a fresh record.
    ''' </summary>
    Private Function CopyData(ByRef oDataset As DataSet, ByRef oRow As DataRow, ByRef oResultSet_SqlServerCe As SqlServerCe.SqlCeResultSet, ByRef oRecord_SqlServerCe As SqlServerCe.SqlCeUpdatableRecord,
                             Optional ID_FieldName As String = "",
                             Optional ID_Value As Integer = 0,
                             Optional SetValues As Dictionary(Of String, String) = Nothing) As Boolean

        Dim val As String = ""
        Try

            Select Case Me.ExportType

                Case eExportType.MBCE, eExportType.MBCEX

                    ' The loop runs over the target result set's columns, so the target decides
                    ' which fields get written.
                    For FieldPosition = 0 To oResultSet_SqlServerCe.FieldCount - 1

                        ' Names are lower-cased and trimmed before comparing. With a default
                        ' comparer, SetValues keys must therefore be lower-case to match.
                        Dim FieldName = oResultSet_SqlServerCe.GetName(FieldPosition).ToLower.Trim

                        ' With a blank ID_FieldName this matches only a column whose name is
                        ' empty, so in practice every field takes the Else path.
                        If FieldName = ID_FieldName.ToLower.Trim Then

                            'ID setzen
                            If ID_FieldName.Trim <> "" Then
                                ' The ID is set directly, and the "##NOVALUE##" marker is passed
                                ' on to SetValue_MBCE instead of a value.
                                oRecord_SqlServerCe.SetInt32(FieldPosition, ID_Value)
                                val = "##NOVALUE##"
                            End If

                        Else

                            ' Reset for each field so that the previous field's value or marker
                            ' does not carry over.
                            val = ""

                            'Ggf. übergebener wert verwenden
                            If SetValues IsNot Nothing Then
                                If SetValues.ContainsKey(oResultSet_SqlServerCe.GetName(FieldPosition).ToLower.Trim) Then val = SetValues.Item(oResultSet_SqlServerCe.GetName(FieldPosition).ToLower.Trim)
                            End If

                            'Nullvalue
                            If val = "" Then
                                ' A column missing from the dataset's first table, or a source
                                ' value of DBNull, gets the null marker. Note that this checks
                                ' oDataset.Tables(0), not oRow.Table.
                                If oDataset.Tables(0).Columns.Contains(oResultSet_SqlServerCe.GetName(FieldPosition)) = False Then
                                    val = "##NULLVALUE##"
                                ElseIf oRow.Item(oResultSet_SqlServerCe.GetName(FieldPosition)) Is DBNull.Value Then
                                    val = "##NULLVALUE##"
                                End If
                            End If

                        End If

                        'set value
                        SetValue_MBCE(oResultSet_SqlServerCe, oRecord_SqlServerCe, FieldPosition, oRow, val)

                    Next

                    ' One row is inserted per call, after all fields are set.
                    oResultSet_SqlServerCe.Insert(oRecord_SqlServerCe)

            End Select

            Return True

        Catch ex As Exception

            ' The size limit is detected by a case-insensitive match on the German error text, so
            ' a differently worded message falls to the logging branch.
            If ex.Message.ToLower.Contains("Größe der Datenbankdatei überschreitet das konfigurierte Maximum".ToLower) Then
                'Maximale Größe überschritten
                _HasWorkError = True
                ' The size error is only flagged for later reporting and is not written to the
                ' error log.
                _WorkErrorMessage = "Die Größe der Datenbankdatei überschreitet das Maximum von 4 GB." & vbNewLine & vbNewLine & "Der Export konnte nicht abgeschlossen werden."
            Else
                Me._App.AddErrorLog(ex.Message, cRegistryName, "clsExport_MBCS_MultiBaseCS", "CopyData", 0, 0, "", False)
            End If

            ' Both branches rethrow, so the caller sees an exception either way.
            Throw New Exception("Daten konnten nicht erfolgreich kopiert werden.", ex)

        Finally

            ' Runs after both success and failure, clearing the caller's record reference.
            oRecord_SqlServerCe = Nothing

        End Try

    End Function

End Class
