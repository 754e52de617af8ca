' Holds database maintenance routines that act through _App.NetObjects and the DataBase connection
' and transaction. One runs a user-chosen SQL script and reports how it went. Another lets the
' user pick a detail field and deletes its values from tblDetails in GUID batches, skipping
' records listed as locked in tblLockStatus. Two BirdBase routines flag records whose ring was
' lost and pass print-status updates on to BirdBaseFunctions. Progress goes through
' SetProgressData and Progress, cancelling through CancelRequested or the progress window, and
' logging through the LogAction event.
Imports System.Text
Imports System.IO
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports it = NORNERIO.MultiBaseCS.Tables.clsDBImportTables

Partial Public Class clsDataMaintenance


#Region " Constructor & Dispose "

#Region " Properties "


#End Region

#Region " Variablen und Objekte "


#End Region

#Region " Events "


#End Region

#End Region

#Region " Datenbankaktionen... "

#Region " IMPORT: / Extras "

    ''' <summary>
    ''' Asks for a script file, remembers its path under "LastImportSQLFile", passes it to
    ''' ImportSQLFile and shows a summary. It returns False only when the dialog is cancelled. Once
    ''' a file has run it returns True even if the script failed, so the result is only visible in
    ''' the message box.
    ''' </summary>
    Private Function DoWork_ImportSQLBatch(ByVal IsFailOnError As Boolean) As Boolean

        Dim fDlg As New OpenFileDialog
        Dim cFile As String
        Dim cLastFile As String = ""
        ' The code reads these three values back after the ImportSQLFile call. A value other than
        ' 0 here is taken as failure and is shown under "Nummer".
        Dim nLastRowsAffected As Integer = 0
        Dim nExecutedCommands As Integer = 0
        Dim cFailed_SQLCommand As String = ""
        Dim cFailed_ErrorText As String = ""
        Dim sbText As New System.Text.StringBuilder
        Dim enuMsgType As MessageBoxIcon = MessageBoxIcon.Information

        'Erstmal die Datendatei auswählen... (LastImportExportDir)
        cLastFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                               cRegistryName,
                                                               "LastImportSQLFile",
                                                               "")

        With fDlg

            ' The remembered folder is used only while the last file still exists. Both registry
            ' reads use the same key, so they give the same path.
            If File.Exists(cLastFile) Then
                .InitialDirectory = Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                                                                     cRegistryName,
                                                                                                     "LastImportSQLFile",
                                                                                                     ""))
            End If
            .Filter = "Textdateien|*.txt|SQL-Script Dateien|*.sql|Alle unterstützten Dateiformate|*.txt;*.sql"
            ' FilterIndex counts from 1, so 3 preselects the combined "*.txt;*.sql" entry.
            .FilterIndex = 3
            .Title = "SQL-Batch importieren"
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False

            ' A cancel returns before the registry write, so the remembered path changes only when
            ' a file is confirmed.
            If .ShowDialog <> DialogResult.OK Then
                Return False
            Else
                'Für die nächsten Sessions merken.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle,
                                                            cRegistryName,
                                                            "LastImportSQLFile",
                                                            .FileName)
                cFile = .FileName
            End If

        End With

        ' The return value is the count of executed commands. IsFailOnError and the database
        ' command timeout are passed on unchanged.
        nExecutedCommands = _App.NetObjects.Functions.ImportSQLFile(_App,
                                                                    cFile,
                                                                    True,
                                                                    DataBase.CommandTimeOut,
                                                                    nLastRowsAffected,
                                                                    cFailed_SQLCommand,
                                                                    cFailed_ErrorText,
                                                                    IsFailOnError)
        'Informationen ausgeben
        If nLastRowsAffected = 0 Then  'Alles OK... (RowsAffected kann nur bei Build informativ sein, wenn alles OK war.)
            ' Reached only when no failing statement was reported. A count of 0 or below still
            ' means failure. For example 1 gives the singular text, and 12345 is shown with the
            ' current culture's thousands separator, such as "12.345" under German settings.
            Select Case nExecutedCommands
                Case Is <= 0
                    sbText.Append("Die Abarbeitung der SQL-Datei war nicht erfolgreich.")
                    enuMsgType = MessageBoxIcon.Exclamation
                Case 1
                    sbText.Append("Es wurde 1 SQL-Befehl erfolgreich ausgeführt.")
                    enuMsgType = MessageBoxIcon.Information
                Case Else
                    sbText.Append("Es wurden " & nExecutedCommands.ToString("##,##0") & " SQL-Befehle erfolgreich ausgeführt.")
                    enuMsgType = MessageBoxIcon.Information
            End Select
        Else
            ' Failure report with the statement number, the statement text and, per the next
            ' lines, the error text only when it is not blank.
            sbText.Append("Die Abarbeitung der SQL-Datei war nicht erfolgreich.")
            sbText.Append(vbNewLine & vbNewLine)
            sbText.Append("Fehlerhaftes SQL-Statement:" & vbNewLine & vbNewLine)
            sbText.Append("Nummer:" & nLastRowsAffected & vbNewLine & vbNewLine)
            sbText.Append("SQL-Statement:" & vbNewLine & cFailed_SQLCommand & vbNewLine & vbNewLine)
            If Not cFailed_ErrorText.Trim = "" Then sbText.Append("Fehlermeldung:" & vbNewLine & cFailed_ErrorText)
            enuMsgType = MessageBoxIcon.Exclamation
        End If

        MessageBox.Show(sbText.ToString,
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, enuMsgType)
        ' True for every run that got past the file dialog.
        Return True

    End Function

#End Region

#Region " EXTRAS "

    ''' <summary>
    ''' Builds a pick list of user detail fields (keyed by their UserItem name) and global ones
    ''' (keyed by ID_UF) and asks for one. It then collects the unlocked tblDaten GUIDs that have
    ''' values for that field and deletes those values in batches. After each batch it updates the
    ''' change date of the affected records. It returns False only on a cancelled dialog, and True
    ''' otherwise, including when nothing matches.
    ''' </summary>
    Private Function DoWork_DetailField_Delete() As Boolean

        'siehe: CacheDetail_Update

        Dim fDlg As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

        Dim dtExisting As DataTable
        Dim dtNew As DataTable
        Dim drNew As DataRow
        Dim dsResult As DataSet
        Dim sbGUIDs As New StringBuilder
        Dim cSQL As String = ""
        Dim cValueString As String = ""
        Dim nSelectedValue As Integer = 0

        ' Both combo datasets are refreshed first so that the StdDataTable reads below see the
        ' current field lists.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal)

        ' Feldname is what the user sees. Wert is handed back as the selection, so its meaning
        ' depends on which list the row came from.
        dtNew = New DataTable
        With dtNew
            .Columns.Add("Feldname", Type.GetType("System.String"))    'Wird angezeigt
            .Columns.Add("Wert", Type.GetType("System.String"))         'UserItem oder ID_UF
        End With

        dtExisting = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)

        For Each drExisting As DataRow In dtExisting.Rows   'ACHTUNG: hier is "Wert" dann = UserItem!
            drNew = dtNew.NewRow
            With drNew
                .Item("Feldname") = drExisting.Item("UserItem")
                .Item("Wert") = drExisting.Item("UserItem")

            End With
            dtNew.Rows.Add(drNew)
        Next

        dtExisting = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal)

        For Each drExisting As DataRow In dtExisting.Rows   'ACHTUNG: hier is "Wert" dann jeweils die ID_UF!
            drNew = dtNew.NewRow
            With drNew
                ' The " (VD)" suffix sets global fields apart in the list. It also makes their
                ' Feldname differ from Wert, which the name check after the dialog relies on.
                .Item("Feldname") = drExisting.Item("UserField") & " (VD)"
                .Item("Wert") = drExisting.Item("ID_UF").ToString
            End With
            dtNew.Rows.Add(drNew)
        Next

        'Form-Filter anpassen
        _App.NetObjects.Functions.SetStyle_ListSearch(fDlg, _App)
        ' Wert is hidden and excluded from search, so the user works with names only, while
        ' IndexColumn makes SelectedValue return Wert.
        With fDlg
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("Wert")
            .SortedColumn = "Feldname"
            .Datatable = dtNew
            .IndexColumn = "Wert"
            .HeaderTitle = "Zusatzfeld löschen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Feldname")
            .MultiSelect = False

        End With
        ' The dialog is disposed on both the cancel and the OK path.
        If fDlg.ShowDialog <> DialogResult.OK Then
            fDlg.Dispose()
            Return False
        End If
        cValueString = fDlg.SelectedValue
        fDlg.Dispose()

        ' The selected Wert decides the branch. If IsNumber accepts it, it converts to a
        ' value above 0 and it is not the name of a listed user field, it is taken as ID_UF.
        ' Anything else leaves nSelectedValue at 0 and is matched as a UserItem name.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cValueString) Then nSelectedValue = CInt(cValueString)
        ' Example: a user field named "42" has Feldname "42" and Wert "42". IsNumber sets 42, then
        ' this loop finds the same Feldname and resets it to 0. A global field with ID_UF 42 shows
        ' as "Name (VD)", so 42 is kept.
        For Each drCheck As DataRow In dtNew.Rows
            If drCheck.Item("Feldname").ToString = cValueString Then nSelectedValue = 0
        Next

        ' The 0 to 100 range is provisional until the row count is known. DoEvents lets the form
        ' repaint before the query blocks.
        SetProgressData("Detail-Werte werden gelöscht... Bitte warten...", 0, 100, 0)
        System.Windows.Forms.Application.DoEvents()

        'Jetzt alle datensätze finden, die ein zusatzfeld haben und löschen. Wenn gesperrt ist, wird das feld behalten... (Cache wird nie aktualisiert)
        If nSelectedValue > 0 Then
            ' ID_UF branch. Records with a tblLockStatus entry of ID_Entity 1 and ID_Locktype
            ' above 0 are left out, so their values stay.
            dsResult = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                                         "SELECT GUID_Daten AS GUID_Daten " &
                                                         "FROM tblDetails " &
                                                         "WHERE ID_UF=" & nSelectedValue & " AND " &
                                                         "NOT GUID_Daten IN (SELECT GUID_Item " &
                                                         "FROM tblLockStatus " &
                                                         "WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                         DataBase.CommandTimeOut, , DataBase.OLEDBTransaction)
        Else
            ' Access and SQLite compare the name case-insensitively by applying UPPER to both
            ' sides, while every other DBMS uses plain equality. Doubling quotes turns a name like
            ' O'Neil into 'O''Neil' inside the literal.
            Select Case DataBase.DBMS
                Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLite
                    dsResult = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                                                 "SELECT GUID_Daten AS GUID_Daten " &
                                                                 "FROM tblDetails " &
                                                                 "WHERE UPPER(UserItem)=UPPER('" & Replace(cValueString, "'", "''") & "') AND " &
                                                                 "NOT GUID_Daten IN (SELECT GUID_Item " &
                                                                 "FROM tblLockStatus " &
                                                                 "WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                                 DataBase.CommandTimeOut, , DataBase.OLEDBTransaction)
                Case Else 'Enums.eDBMS.eSQLServer
                    dsResult = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                                                 "SELECT GUID_Daten AS GUID_Daten " &
                                                                 "FROM tblDetails " &
                                                                 "WHERE UserItem='" & Replace(cValueString, "'", "''") & "' AND " &
                                                                 "NOT GUID_Daten IN (SELECT GUID_Item " &
                                                                 "FROM tblLockStatus " &
                                                                 "WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                                 DataBase.CommandTimeOut, , DataBase.OLEDBTransaction)
            End Select
        End If

        ' With no matching record the function ends here: nothing is deleted and no change dates
        ' are touched.
        If dsResult.Tables(0).Rows.Count = 0 Then Return True
        ' The progress range is reset to one step per found record.
        SetProgressData("Detail-Werte werden gelöscht... Bitte warten...", 0, dsResult.Tables(0).Rows.Count, 0)
        System.Windows.Forms.Application.DoEvents()

        'Löschbefehl wird gleich Prozessweise verarbeitet
        For nzRow As Integer = 0 To dsResult.Tables(0).Rows.Count - 1

            ' Commas go only between entries, so the list always fits inside IN (...).
            If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
            ' Each GUID is formatted for the active DBMS, and a NULL becomes an empty string
            ' first.
            sbGUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NZ(dsResult.Tables(0).Rows(nzRow).Item("GUID_Daten"), "").ToString, DataBase.DBMS))

            'Wir schmeissen den Delete-Befehl auswerfen, wenn die maximale Länge erreicht ist...
            If sbGUIDs.Length >= DataBase.MaxQueryLength Or nzRow = dsResult.Tables(0).Rows.Count - 1 Then

                ' A batch is flushed once the GUID list reaches DataBase.MaxQueryLength or the
                ' last row has been added. The length is checked after appending, so each batch
                ' ends with the GUID that reached the limit. The DELETE repeats the field
                ' condition of the SELECT, so other detail values of the same records stay.
                If nSelectedValue > 0 Then
                    cSQL = "DELETE FROM tblDetails " &
                           "WHERE ID_UF=" & nSelectedValue & " AND " &
                           "GUID_Daten IN (" & sbGUIDs.ToString & ")"
                Else
                    Select Case DataBase.DBMS
                        Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLite
                            cSQL = "DELETE FROM tblDetails " &
                                   "WHERE UPPER(UserItem)=UPPER('" & Replace(cValueString, "'", "''") & "') AND " &
                                   "GUID_Daten IN (" & sbGUIDs.ToString & ")"
                        Case Else 'Enums.eDBMS.eSQLServer
                            cSQL = "DELETE FROM tblDetails " &
                                   "WHERE UserItem='" & Replace(cValueString, "'", "''") & "' AND " &
                                   "GUID_Daten IN (" & sbGUIDs.ToString & ")"
                    End Select
                End If

                ' The delete runs on the same connection and transaction as the SELECT above.
                _App.NetObjects.Access.Execute(DataBase.OLEDBConnection,
                                               cSQL,
                                               DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                'UPDATE CHANGEDATE
                clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, , sbGUIDs.ToString)

                ' Clearing happens after UpdateChangeDateByGUID, so the change-date update gets
                ' exactly the GUIDs of the batch just deleted.
                sbGUIDs.Clear()
            End If

            ' One step per row, not per batch, which matches the range set before the loop.
            PerfomProgressStep()
        Next

        Return True

    End Function

    ''' <summary>
    ''' Selects banding records whose additional status marks the ring as lost, joined to their ring
    ''' series and ring. When no other record carries the same ring text, it sets that ring's usage
    ''' to Verloren and stores the record with Flag_Trash set. It returns False only when the query
    ''' yields Nothing, and True otherwise, including on cancel.
    ''' </summary>
    Private Function DoWork_BirdBase_CheckBeringungWithLostRings() As Boolean

        Dim sbSQL As New StringBuilder
        Dim dsResult As DataSet
        Dim oBeo As clsBeobachtung
        Dim nRowCount As Integer = 0
        Dim cRingGUID As String
        Dim cFoundGUID As String
        Dim cRingText As String

        ' A pending cancel counts as success and skips the work.
        If CancelRequested Then Return True

        sbSQL.Append("SELECT tblDaten.GUID_Daten, tblDaten.Zentrale, tblDaten.Ringserie, tblDaten.Ringnummer, tblRingserien.GUID_Ringserie, tblRinge.GUID_Ring, tblDaten.RingnummerText ")
        sbSQL.Append("FROM tblDaten ")
        sbSQL.Append("INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
        ' Series match on Ringserie plus Zentrale, and rings on Ringnummer within that series.
        ' Records without a matching series or ring drop out of the result.
        sbSQL.Append("INNER JOIN tblRingserien ON tblDaten.Ringserie = tblRingserien.Ringserie AND tblRingserien.Zentrale = tblDaten.Zentrale ")
        sbSQL.Append("INNER JOIN tblRinge ON tblDaten.Ringnummer = tblRinge.Ringnummer AND tblRingserien.GUID_Ringserie = tblRinge.GUID_Ringserie ")
        sbSQL.Append("WHERE tblDatenZusatz.ID_BStatus_4 = 484 AND tblDaten.ID_FundTyp = 540")   'BSTATUS4: 'Verloren, 'FUNDTYP: 540 Beringungsdatum
        dsResult = DataBase.GetDataset(sbSQL.ToString)
        If dsResult Is Nothing Then Return False

        ' An empty result returns before any log or progress output. One row versus several
        ' changes only the log wording.
        Select Case dsResult.Tables(0).Rows.Count
            Case 1
                RaiseEvent LogAction("DoWork_BirdBase_CheckBeringungWithLostRings: Start (1 Beringung zu bearbeiten)")
            Case 0
                Return True
            Case Else
                RaiseEvent LogAction("DoWork_BirdBase_CheckBeringungWithLostRings: Start (" & dsResult.Tables(0).Rows.Count & " Beringungen zu bearbeiten)")
        End Select

        SetProgressData("Beringungen mit verlorenen Ringen werden verarbeitet... Bitte warten...", 0, dsResult.Tables(0).Rows.Count, 0)
        System.Windows.Forms.Application.DoEvents()
        For Each drData As DataRow In dsResult.Tables(0).Rows

            ' A cancel click asks for confirmation. Yes stops with True, keeping the changes
            ' already made. No resets the flag and continues with the current row.
            If Not Progress Is Nothing Then
                If Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        RaiseEvent LogAction("DoWork_BirdBase_CheckBeringungWithLostRings: Datenpflege abgebrochen (Benutzerabbruch)")
                        Return True
                    Else
                        Progress.IsCancelClicked = False
                    End If
                End If
            End If

            ' NZ turns database NULLs into empty strings, so the calls that follow always get a
            ' string.
            cRingGUID = NZ(drData.Item("GUID_Ring"), "").ToString
            cFoundGUID = NZ(drData.Item("GUID_Daten"), "").ToString
            cRingText = NZ(drData.Item("RingnummerText"), "").ToString

            'Ob es einen anderen Datensatz mit der gleichen Ringnummernkombination gibt.
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "RingnummerText LIKE '" & Replace(cRingText, "'", "''") & "' AND GUID_Daten <> " & FormatGUID(cFoundGUID, DataBase.OLEDBConnection), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False) > 0 Then
                'Ja... dann steht dieser Datensatz immer unten. (Sortiert nach Funddatum...)
                Progress?.PerformStep()
                ' Reached when DCount, which uses the ring text itself as the LIKE pattern and
                ' excludes this record, found another record. This record and its ring stay
                ' unchanged. The step is still counted so the bar can reach its end, but nRowCount
                ' does not grow.
                Continue For
            End If

            ' sbSQL still holds the SELECT and is reused here for the UPDATE.
            sbSQL.Clear()
            ' Date_Changed is set to now, formatted for the active connection, together with the
            ' new usage value.
            sbSQL.Append("UPDATE tblRinge SET ID_Ringverwendung=" & clsEnums.eRingverwendung.Verloren & ", Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection) & " ")
            sbSQL.Append("WHERE GUID_Ring = " & FormatGUID(cRingGUID, DataBase.OLEDBConnection))
            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, sbSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
            'Update tblDatenZusatz
            oBeo = New clsBeobachtung(_App, cFoundGUID)
            ' The record is flagged through clsBeobachtung after its ring has been updated.
            oBeo.Flag_Trash = True
            oBeo.Store(True)
            'Nächster durchlauf...
            Progress?.PerformStep()
            ' nRowCount counts only updated records and decides whether the final log line is
            ' written.
            nRowCount += 1
        Next

        If nRowCount > 0 Then
            RaiseEvent LogAction("DoWork_BirdBase_CheckBeringungWithLostRings: Fertiggestellt")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Skips when excluded or cancelled, resets the validity flags through
    ''' DoWork_ResetFlagDruckstatusValid, and then counts unlocked records with
    ''' Flag_DruckstatusValid=0, ID_AddIn=14 and a find type other than 540. The count sets the log
    ''' text and the progress range. The real work is delegated to
    ''' BirdBaseFunctions.UpdateDruckstatusNonValid with the same filter and limit.
    ''' </summary>
    Private Function DoWork_BirdBase_Druckstatus() As Boolean

        Dim nCount As Integer = 0

        If Exclude_BirdBase_Druckstatus Then Return True
        If CancelRequested Then Return True

        DoWork_ResetFlagDruckstatusValid()
        ' Cancelling is offered only when progress is shown and a progress object exists.
        If IsShowProgress And Not Progress Is Nothing Then Progress.AllowCancel = True

        ' The optional filter is wrapped in parentheses. For example "A OR B" becomes "... AND (A
        ' OR B) AND NOT ...", so its OR cannot loosen the other conditions.
        If WhereClause_BirdBase.Trim <> "" Then
            nCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection,
                                                   "*",
                                                   "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                   "tblDatenZusatz.Flag_DruckstatusValid=0 AND tblDaten.ID_AddIn=14 AND tblDaten.ID_Fundtyp <> 540 AND (" & WhereClause_BirdBase & ") AND " &
                                                   "NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                   DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
        Else
            nCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection,
                                                   "*",
                                                   "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                   "tblDatenZusatz.Flag_DruckstatusValid=0 AND tblDaten.ID_AddIn=14 AND tblDaten.ID_Fundtyp <> 540 AND " &
                                                   "NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                   DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
        End If

        ' No pending records means nothing to log or update.
        If nCount = 0 Then Return True

        Select Case nCount
            Case 1
                RaiseEvent LogAction("DoWork_BirdBase_Druckstatus: Start (1 Element zu bearbeiten)")
            Case Else
                ' A limit of 0 or less means no limit. Example: with a limit of 500 and 1200
                ' records, the log names both numbers and the progress range shrinks to 500. The
                ' helper gets the same limit.
                If MaxItems_BirdBase_Druckstatus > 0 And nCount > MaxItems_BirdBase_Druckstatus Then
                    RaiseEvent LogAction("DoWork_BirdBase_Druckstatus: Start (" & nCount & " Elemente zu bearbeiten, auf " & MaxItems_BirdBase_Druckstatus & " Ringnummern begrenzt)")
                    nCount = MaxItems_BirdBase_Druckstatus
                Else
                    RaiseEvent LogAction("DoWork_BirdBase_Druckstatus: Start (" & nCount & " Elemente zu bearbeiten)")
                End If
        End Select

        SetProgressData("BirdBase Daten werden aktualisiert... Bitte warten...", 0, nCount, 0)
        System.Windows.Forms.Application.DoEvents()

        ' The helper receives the current cancel state before it starts.
        BirdBaseFunctions.CancelRequested = CancelRequested
        ' A False from the helper is passed on and skips the completion log.
        If Not BirdBaseFunctions.UpdateDruckstatusNonValid(IsShowProgress, True, Progress, WhereClause_BirdBase, MaxItems_BirdBase_Druckstatus) Then Return False

        If nCount > 0 Then
            RaiseEvent LogAction("DoWork_BirdBase_Druckstatus: Fertiggestellt")
        End If

        Return True

    End Function

#End Region

#End Region

End Class
