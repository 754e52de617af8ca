' Runs the general standard data maintenance of clsDataMaintenance in one long pass over the
' class's connection and transaction. DoWork_Standard first calls the Add... routines, unless it
' is called after a reference update. It then appends four fixed species-name updates, reads the
' version-filtered statements stored in tblSQL, and counts the pending cases to size the progress
' bar. After that it works through a fixed sequence: field updates, orphan deletes, base and
' stored SQL, replacement of deleted species, find-type remapping, salutations, count-text
' parsing, negative records, Erfassungsname values, check info and dates, location extents, FFH
' and pass updates, removal of empty rows, duplicate Aktenzeichen values, media mapping and
' monitoring values. Most SQL text is built separately per DBMS, and many updates skip records
' listed with a lock type above zero in tblLockStatus.
Imports NORNERIO.Standard.RessourcenFiles.clsRessourcenStrings
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports DevExpress.Utils
Imports NetTopologySuite.Geometries
Imports System.Xml
Imports NORNERIO.Standard.Components.Forms.Publics
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports NORNERIO.Standard.BaseClasses.Enums


Partial Public Class clsDataMaintenance


    ''' <summary>
    ''' Returns True once every step has run. No path returns False, because any exception is caught
    ''' and rethrown wrapped. With AfterReferenzUpdate set to True, the ten Add... calls are
    ''' skipped, so the work lists are not refilled here. The four fixed tblArten updates are still
    ''' appended either way. At the end, four extra combo datasets are reloaded only in this mode.
    ''' </summary>
    Private Function DoWork_Standard(Optional ByVal AfterReferenzUpdate As Boolean = False) As Boolean
        'Allgemeine Standard-Datenpflege aus SQL-Tabelle und von Anwendungseinstellungen in XML-Dateien
        Dim rsData As DataSet = Nothing
        ' _strSQL is a single builder shared by many later steps. Each step clears it before
        ' appending, so a step that skipped Clear would run with the previous step's text
        ' prepended to its own.
        Dim _strSQL As New System.Text.StringBuilder
        ' Starts at zero and is only assigned for the BirdBase edition. In every other edition,
        ' both the duplicate-Aktenzeichen step and its share of the progress total are therefore
        ' skipped.
        Dim intAktenzeichenDoppelt As Integer = 0

        Try

            ' Cancelling is switched off before anything is changed, so the user cannot stop the
            ' run partway through the sequence of updates below.
            If Me.IsShowProgress And Not Me.Progress Is Nothing Then Me.Progress.AllowCancel = False

            Dim intUpdateCount As Integer
            Dim lngMonitoringCount As Integer
            Dim intUntilLoopCount As Integer
            ' lngID_Quelle is a general integer scratch variable. It first holds a newly allocated
            ' observer or location ID, later the position of the first dot in a pass entry, and
            ' later the number parsed from a monitoring value.
            Dim lngID_Quelle As Integer
            ' strID is a scratch string. It holds the stripped number text while count values are
            ' parsed, the number prefix of a pass entry, and the raw monitoring value.
            Dim strID As String
            Dim strAktenzeichen As String
            Dim intAktenzeichenCount As Integer
            ' rsData2 holds the rows that share one duplicated Aktenzeichen. It is filled anew for
            ' each duplicate value in that step.
            Dim rsData2 As DataSet

            ' LogAction events mark the start and each major step, so an attached log shows how
            ' far a failed run got. _LastDebugInfo is set alongside them with finer detail,
            ' usually the current statement.
            RaiseEvent LogAction("DoWork_StandardSQL: Start")

            ' The timestamp is formatted once for the connection's SQL dialect. The species
            ' replacement and media steps all stamp Date_Changed with this same value, while most
            ' other steps format Now again for each statement.
            Dim strNow As String = clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection)


            'Alle DeleteRows hinzufügen
            If AfterReferenzUpdate = False Then Call AddDeleteRows()

            'Alle UpdateFields hinzufügen
            If AfterReferenzUpdate = False Then Call AddUpdateFields()

            'Alle SQLs hinzufügen
            If AfterReferenzUpdate = False Then Call AddSQLs()

            'Alle AnzahlValues hinzufügen
            If AfterReferenzUpdate = False Then Call AddAnzahlValues()

            'Alle NegativValues hinzufügen
            If AfterReferenzUpdate = False Then Call AddNegativData()

            'Alle Erfassungsnamen hinzufügen
            If AfterReferenzUpdate = False Then Call AddErfassungsnamen()

            'Alle Geprüft-Werte hinzufügen
            If AfterReferenzUpdate = False Then Call AddGeprueft()

            'Alle Ort-BBox hinzufügen
            If AfterReferenzUpdate = False Then Call AddOrteBBox()

            'Alle FFH-Monitoring-Daten hinzufügen
            If AfterReferenzUpdate = False Then Call AddFFHSQLs()

            'Alle Durchgänge hinzufügen
            If AfterReferenzUpdate = False Then Call AddQuelleDurchgaenge()

            ' These four entries are appended on every call, including after a reference update.
            ' They copy one tblArten column into another for category 4 where the target is still
            ' empty. FieldValue carries a column name here, not a literal value.
            Me._UpdateFields.Add(New udtUpdateFields With {.TableName = "tblArten",
                                                        .FieldName = "Art_German",
                                                        .FieldValue = "Art_Deutsch",
                                                        .WhereClause = "ID_Kategorie=4 AND Art_German IS NULL"})

            ' Same copy as the entry above, but for rows holding '' instead of NULL; a single IS
            ' NULL test would not select those rows.
            Me._UpdateFields.Add(New udtUpdateFields With {.TableName = "tblArten",
                                                        .FieldName = "Art_German",
                                                        .FieldValue = "Art_Deutsch",
                                                        .WhereClause = "ID_Kategorie=4 AND Art_German=''"})

            ' Fills Art_BirdBase from Art_Wissenschaftlich for the same category when it is NULL.
            ' The next entry covers the '' case.
            Me._UpdateFields.Add(New udtUpdateFields With {.TableName = "tblArten",
                                                        .FieldName = "Art_BirdBase",
                                                        .FieldValue = "Art_Wissenschaftlich",
                                                        .WhereClause = "ID_Kategorie=4 AND Art_BirdBase IS NULL"})

            ' Counterpart of the entry above for rows where Art_BirdBase holds an empty string.
            Me._UpdateFields.Add(New udtUpdateFields With {.TableName = "tblArten",
                                                        .FieldName = "Art_BirdBase",
                                                        .FieldValue = "Art_Wissenschaftlich",
                                                        .WhereClause = "ID_Kategorie=4 AND Art_BirdBase=''"})

            'Alle bereits gelöschten Arten finden und durch neue ersetzen 
            Me._LastDebugInfo = "DoWork_StandardSQL: AddDeletedArten"
            ' Runs after the list routines and before the progress total is computed, because
            ' _DeleteArten.Count is part of that total. Each entry is later read as old species ID
            ' (Key) to replacement ID (Value).
            Call AddDeletedArten()


            'Alle SQL-Statements auslesen aus der Datenbank bzw. aus Konfigurationsdateien
            Select Case Me.DataBase.DBMS
                ' Each branch reads the statement column for the current DBMS under the shared
                ' alias SQLStatement. RefVersion_Min and RefVersion_Max of 0 mean no bound. For
                ' example, with table version 50, a row with Min 40 and Max 0 is read, but a row
                ' with Min 0 and Max 45 is not.
                Case eDBMS.eAccess
                    rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT tblSQL.ID_SQL, tblSQL.sSQLAccess AS SQLStatement FROM tblSQL WHERE Flag_Deleted=0 AND (RefVersion_Min=0 OR RefVersion_Min <= " & _App.Database.DataBaseTableVersion & ") AND (RefVersion_Max=0 OR RefVersion_Max >= " & _App.Database.DataBaseTableVersion & ")", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                Case eDBMS.eOracle
                    rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT tblSQL.ID_SQL, tblSQL.sSQLOracle AS SQLStatement FROM tblSQL WHERE Flag_Deleted=0 AND (RefVersion_Min=0 OR RefVersion_Min <= " & _App.Database.DataBaseTableVersion & ") AND (RefVersion_Max=0 OR RefVersion_Max >= " & _App.Database.DataBaseTableVersion & ")", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                ' SQL Server reads the sSQLServer column; the statements are then executed
                ' unchanged in the stored-SQL loop further down.
                Case eDBMS.eSQLServer, eDBMS.eSQLServer
                    rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT tblSQL.ID_SQL, tblSQL.sSQLServer AS SQLStatement FROM tblSQL WHERE Flag_Deleted=0 AND (RefVersion_Min=0 OR RefVersion_Min <= " & _App.Database.DataBaseTableVersion & ") AND (RefVersion_Max=0 OR RefVersion_Max >= " & _App.Database.DataBaseTableVersion & ")", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                Case eDBMS.ePostGreSQL
                    rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT tblSQL.ID_SQL, tblSQL.sSQLPostgreSQL AS SQLStatement FROM tblSQL WHERE Flag_Deleted=0 AND (RefVersion_Min=0 OR RefVersion_Min <= " & _App.Database.DataBaseTableVersion & ") AND (RefVersion_Max=0 OR RefVersion_Max >= " & _App.Database.DataBaseTableVersion & ")", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                Case eDBMS.eMySQL
                    ' If the DBMS matches none of these cases, rsData stays Nothing. Both the step
                    ' total and the stored-SQL loop test for that before touching Tables(0).
                    rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT tblSQL.ID_SQL, tblSQL.sSQLMySQL AS SQLStatement FROM tblSQL WHERE Flag_Deleted=0 AND (RefVersion_Min=0 OR RefVersion_Min <= " & _App.Database.DataBaseTableVersion & ") AND (RefVersion_Max=0 OR RefVersion_Max >= " & _App.Database.DataBaseTableVersion & ")", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
            End Select

            'Alle Beringungs-Teilprojekten suchen, die nicht als Beringungen maskiert sind.
            Dim intBeringtWahr As Integer = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "(ID_FundTyp IS NULL OR ID_FundTyp=0) AND Flag_Beringung=1",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
            ' Counts records without a find type whose Flag_Beringung is not set and whose
            ' ID_AddIN is 13 or 14. A non-zero count both adds one progress step and enables the
            ' Wiederfund update further down.
            Dim intBeringtFalse As Integer = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "(ID_FundTyp IS NULL OR ID_FundTyp=0) AND (Flag_Beringung=0 OR Flag_Beringung IS NULL) AND ID_AddIN IN (13,14)",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
            ' Counts files whose GUID_Parent differs from the fixed GUID. Each of these files
            ' later gets its own mapping row and progress step, so the whole count is added to the
            ' total.
            Dim lngRemovedFiles As Integer = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFiles", "NOT GUID_Parent=" & clsGlobalFunctions.FormatGUID("{8CC817F8-04CA-43E7-8D85-66A4ECD041FE}", Me.DataBase.OLEDBConnection, ",", True),
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
            ' Counts ID_UF 92 reference entries whose text appears as an Anrede in tblBeobachter.
            ' Any match enables the salutation conversion step.
            Dim intAnredenCount As Integer = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblUserRefList", "ID_UF=92 AND ItemValue IN (SELECT DISTINCT Anrede FROM tblBeobachter)",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
            ' The Oracle variant below omits the NOT Wert IS NULL test but otherwise selects the
            ' same monitoring rows. The count decides whether the monitoring step runs and adds
            ' one progress step per row.
            If Me.DataBase.DBMS <> eDBMS.eOracle Then
                lngMonitoringCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblMonitoringDaten INNER JOIN tblMonitoringParameter ON tblMonitoringDaten.ID_Parameter=tblMonitoringParameter.ID_Parameter", "ID_Datentyp=4 AND NOT Wert IS NULL AND Wert <> '' AND (Wert_Long IS NULL OR Wert_Long=0)",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            Else
                ' Same count as the non-Oracle query apart from the missing NOT Wert IS NULL
                ' condition.
                lngMonitoringCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblMonitoringDaten INNER JOIN tblMonitoringParameter ON tblMonitoringDaten.ID_Parameter=tblMonitoringParameter.ID_Parameter", "ID_Datentyp=4 AND Wert <> '' AND (Wert_Long IS NULL OR Wert_Long=0)",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            End If

            ' Duplicate Aktenzeichen values are only looked for in the BirdBase edition.
            If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                If Me.DataBase.DBMS <> eDBMS.eOracle Then
                    ' Counts how many distinct Aktenzeichen values occur more than once, not how
                    ' many rows they cover. For example, three rows with "A" and two with "B" give
                    ' 2.
                    intAktenzeichenDoppelt = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "(SELECT MIN(Aktenzeichen) AS Aktenzeichen, COUNT(Aktenzeichen) AS Anzahl FROM tblDatenZusatz WHERE Aktenzeichen <> '' GROUP BY Aktenzeichen) A", "A.Anzahl > 1",
                                                                    DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                Else
                    ' Oracle variant: the filter is NOT Aktenzeichen IS NULL instead of
                    ' Aktenzeichen <> ''.
                    intAktenzeichenDoppelt = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "(SELECT MIN(Aktenzeichen) AS Aktenzeichen, COUNT(Aktenzeichen) AS Anzahl FROM tblDatenZusatz WHERE NOT Aktenzeichen IS NULL GROUP BY Aktenzeichen) A", "A.Anzahl > 1",
                                                                    DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                End If
            End If

            'Anzahl der Arbeitsschritte bestimmen
            Dim lngMaxValue As Integer = 0
            ' The bar maximum is the sum of all planned steps. For example, 10 stored statements,
            ' 3 update fields and 2 delete rows plus one set ring flag give 10+3+2+1 = 16.
            ' lngMaxValue is reused as a running counter after SetProgressData has taken the
            ' total.
            If Not rsData Is Nothing Then lngMaxValue += rsData.Tables(0).Rows.Count
            lngMaxValue += _SQLs.Count
            lngMaxValue += _UpdateFields.Count
            lngMaxValue += _DeleteRows.Count
            lngMaxValue += _DeleteArten.Count
            lngMaxValue += _AnzahlValues.Count
            lngMaxValue += _NegativData.Count
            lngMaxValue += _Erfassungsnamen.Count
            lngMaxValue += _Geprueft_Am.Count
            lngMaxValue += _Geprueft_Von.Count
            lngMaxValue += _OrteBBox.Count
            lngMaxValue += _FFHSQLs.Count

            ' Bulk steps such as the ring flag updates count as one step each, however many rows
            ' they change.
            If intBeringtFalse > 0 Then lngMaxValue += 1
            If intBeringtWahr > 0 Then lngMaxValue += 1
            If intAnredenCount > 0 Then lngMaxValue += 1
            ' Each duplicate value adds one step, matching the one PerfomProgressStep call per
            ' duplicate in that loop.
            If intAktenzeichenDoppelt > 0 Then lngMaxValue += intAktenzeichenDoppelt
            If lngMonitoringCount > 0 Then lngMaxValue += lngMonitoringCount
            ' Each of the find-type codes 260 to 263 that occurs in tblDaten adds one step. These
            ' counts are not limited to ID_AddIn 13 and 14, unlike the queries that gate the
            ' updates.
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "ID_FundTyp=260",
                                                                    DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then lngMaxValue += 1
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "ID_FundTyp=261",
                                                                    DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then lngMaxValue += 1
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "ID_FundTyp=262",
                                                                    DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then lngMaxValue += 1
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "ID_FundTyp=263",
                                                                    DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then lngMaxValue += 1
            ' One step for each file that the media loop will remap.
            If lngRemovedFiles > 0 Then lngMaxValue += lngRemovedFiles


            'Progress anzeigen
            Call SetProgressData("Standard-Datenpflege wird durchgeführt... Bitte warten...", 0, lngMaxValue, 0)
            ' DoEvents lets the progress dialog paint its new maximum and caption before the long
            ' synchronous work starts.
            If Not Me.Progress Is Nothing Then System.Windows.Forms.Application.DoEvents()

            'Datensatz für exportierte Beobachter und Ort erzeugen
            Me._LastDebugInfo = "DoWork_StandardSQL: AddExportRemoved"
            Dim strValue As String

            ' Ensures the placeholder observer with the fixed GUID exists. Both this insert and
            ' the UPDATE below go through _App.Database rather than Me.DataBase.
            If _App.Database.DCount("*", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID("{B9EE646A-4AC4-496F-A132-85005102F8EC}", Me._App.Database.OLEDBConnection, ",", True)) = 0 Then
                ' The new ID is the current maximum ID_Beobachter plus one. NZ turns the NULL of
                ' an empty table into 0, so the first observer gets ID 1.
                lngID_Quelle = CInt(clsGlobalFunctions.NZ(_App.NetObjects.Access.DMax(Me._App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", "", 0, Nothing, True), 0) + 1)
                ' Inserts the placeholder text as the observer name, sets both date columns to
                ' now, and hides the row with Flag_Visible=0.
                Me._App.Database.Execute("INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Date_Create, Date_Insert, Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID("{B9EE646A-4AC4-496F-A132-85005102F8EC}", Me._App.Database.OLEDBConnection, ",", True) & "," &
                                            lngID_Quelle & "," &
                                            clsGlobalFunctions.FormatValue("[Inhalt beim Export entfernt]", True, True) & "," &
                                            clsGlobalFunctions.FormatDate(Now, Me._App.Database.OLEDBConnection) & "," &
                                            clsGlobalFunctions.FormatDate(Now, Me._App.Database.OLEDBConnection) & ",0" &
                                            ")")
            End If
            ' Runs on every call, not only after an insert. Whatever was changed on the
            ' placeholder row since is reset: name text restored, undeleted, hidden, and
            ' GUID_Replace and GUID_Import cleared.
            Me._App.Database.Execute("UPDATE tblBeobachter SET Beobachter=" & clsGlobalFunctions.FormatValue("[Inhalt beim Export entfernt]", True, True) & ", Flag_Deleted=0, GUID_Replace=NULL, Flag_Visible=0, GUID_Import=NULL WHERE GUID_Beobachter=" & clsGlobalFunctions.FormatGUID("{B9EE646A-4AC4-496F-A132-85005102F8EC}", Me._App.Database.OLEDBConnection, ",", True))

            ' Same create-if-missing pattern for the placeholder location in tblGeometrie, using
            ' the same fixed GUID as the observer.
            If _App.Database.DCount("*", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID("{B9EE646A-4AC4-496F-A132-85005102F8EC}", Me._App.Database.OLEDBConnection, ",", True)) = 0 Then
                ' The next ID_Ort is computed as max plus one, with an empty table yielding 1.
                lngID_Quelle = CInt(clsGlobalFunctions.NZ(_App.NetObjects.Access.DMax(Me._App.Database.OLEDBConnection, "ID_Ort", "tblGeometrie", "", 0, Nothing, True), 0) + 1)
                ' Unlike the observer insert, the location row also records the current user's
                ' GUID_User.
                Me._App.Database.Execute("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Date_Create, Date_Insert, Flag_Visible, GUID_User) VALUES (" & clsGlobalFunctions.FormatGUID("{B9EE646A-4AC4-496F-A132-85005102F8EC}", Me._App.Database.OLEDBConnection, ",", True) & "," &
                                            lngID_Quelle & "," &
                                            clsGlobalFunctions.FormatValue("[Inhalt beim Export entfernt]", True, True) & "," &
                                            clsGlobalFunctions.FormatDate(Now, Me._App.Database.OLEDBConnection) & "," &
                                            clsGlobalFunctions.FormatDate(Now, Me._App.Database.OLEDBConnection) & ",0," &
                                            clsGlobalFunctions.FormatGUID(_App.User.GUID_User, Me._App.Database.OLEDBConnection, ",", True) &
                                            ")")
            End If
            ' Resets the placeholder location on every run, exactly as is done for the observer.
            Me._App.Database.Execute("UPDATE tblGeometrie SET Ortsbezeichnung=" & clsGlobalFunctions.FormatValue("[Inhalt beim Export entfernt]", True, True) & ", Flag_Deleted=0, GUID_Replace=NULL, Flag_Visible=0, GUID_Import=NULL WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID("{B9EE646A-4AC4-496F-A132-85005102F8EC}", Me._App.Database.OLEDBConnection, ",", True))


            'Daten in tblDaten und tblDatenZusatz bereinigen
            Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Feldinhalte"
            ' Each entry is applied through UpdateFieldValue in row batches. The footer shows
            ' which table and field is being processed.
            RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Feldinhalte")
            For x = 0 To _UpdateFields.Count - 1
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Aktualisiere " & _UpdateFields(x).TableName & "." & _UpdateFields(x).FieldName
                End If
                Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Feldinhalte (" & _UpdateFields(x).TableName & "." & _UpdateFields(x).FieldName & ")"

                ' The batch size defaults to 5000 rows per query.
                Dim lngMaxRowsPerQuery As Integer = 5000
                ' An entry's own MaxRowsPerQuery replaces the default only when IsNumber accepts
                ' it.
                If clsGlobalFunctions.IsNumber(_UpdateFields(x).MaxRowsPerQuery) Then lngMaxRowsPerQuery = _UpdateFields(x).MaxRowsPerQuery
                ' A value of 0 is treated as unset, so 0 becomes 5000, 200 stays 200, and an unset
                ' value gives 5000.
                If lngMaxRowsPerQuery = 0 Then lngMaxRowsPerQuery = 5000
                ' TableName, FieldName, FieldValue and WhereClause go straight into
                ' UpdateFieldValue, so an entry whose FieldValue holds SQL text, such as a column
                ' name, is passed through as that text.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection,
                                            _UpdateFields(x).TableName, _UpdateFields(x).FieldName,
                                            _UpdateFields(x).FieldValue,
                                            _UpdateFields(x).WhereClause,
                                            lngMaxRowsPerQuery,
                                            Me.DataBase.CommandTimeOut,
                                            Me.DataBase.OLEDBTransaction,
                                            Nothing,
                                            True)

                ' One progress step per entry, matching the _UpdateFields.Count added to the
                ' total.
                Call PerfomProgressStep()
            Next

            'Datensätze löschen, die beim Löschen einer Art v9 nicht gelöscht wurden
            RaiseEvent LogAction("DoWork_StandardSQL: Lösche verwaiste Einträge")
            ' Deletes rows matching each entry's WhereClause, 1000 rows per batch. The footer
            ' names the table so a slow delete can be identified.
            For x = 0 To _DeleteRows.Count - 1
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Lösche verwaiste Einträge aus " & _DeleteRows(x).TableName
                End If
                Me._LastDebugInfo = "DoWork_StandardSQL: Lösche verwaiste Einträge (" & _DeleteRows(x).TableName & ": " & _DeleteRows(x).WhereClause & ")"

                ' The table and condition come unchanged from the _DeleteRows entry.
                _App.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection,
                                   _DeleteRows(x).TableName, _DeleteRows(x).WhereClause,
                                   1000, DataBase.CommandTimeOut,
                                   DataBase.OLEDBTransaction, Nothing, False, True, False)

                Call PerfomProgressStep()
            Next

            'Grundlegendes SQL ausführen
            RaiseEvent LogAction("DoWork_StandardSQL: Führe Basis-SQLs aus")
            ' From here lngMaxValue is only a 1-based position shown in the footer text. The bar's
            ' maximum was already set above.
            lngMaxValue = 0

            ' The statements run in list order, each through Me.DataBase's connection and
            ' transaction.
            For Each strSQL As String In _SQLs
                lngMaxValue += 1

                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Basis SQL wird ausgeführt: " & lngMaxValue & " von " & _SQLs.Count
                End If

                ' A blank statement is not executed, but it still gets its progress step below, so
                ' the bar stays in line with _SQLs.Count.
                If strSQL.Trim <> "" Then
                    Me._LastDebugInfo = "DoWork_StandardSQL: Führe Basis-SQLs aus (" & strSQL & ")"
                    ' Unlike the stored statements below, a failure here is not caught locally. It
                    ' ends the whole method through the outer Catch.
                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End If

                Call PerfomProgressStep()
            Next


            'Datenbank-SQLs ausführen
            RaiseEvent LogAction("DoWork_StandardSQL: Führe Datenbank-SQLs aus")
            ' Runs the statements read from tblSQL in row order, skipping blank rows and rows
            ' whose text contains ID_Quelle.
            lngMaxValue = 0
            If Not rsData Is Nothing Then
                If rsData.Tables(0).Rows.Count > 0 Then
                    For Each rData As DataRow In rsData.Tables(0).Rows
                        lngMaxValue += 1
                        ' A NULL statement column becomes "", so it falls into the blank branch.
                        strValue = clsGlobalFunctions.NZ(rData("SQLStatement"), "")
                        ' The step is counted before the blank and ID_Quelle checks, so skipped
                        ' rows still advance the bar.
                        Call PerfomProgressStep()

                        If strValue.Trim = "" Then
                            'Leeres SQL-Statement wird übersprungen
                        Else
                            ' Any statement mentioning ID_Quelle anywhere in its text is not
                            ' executed, whatever its purpose.
                            If strValue.Contains("ID_Quelle") Then
                                'SQL überspringen
                            Else

                                If Not Me.Progress Is Nothing Then
                                    Me.Progress.IsShowFooterText = True
                                    Me.Progress.FooterText = "Datenbank SQL wird ausgeführt: " & lngMaxValue & " von " & rsData.Tables(0).Rows.Count
                                End If

                                ' Each stored statement runs in its own Try, so an error in one
                                ' row is ignored and the remaining rows still run.
                                Try
                                    Me._LastDebugInfo = "DoWork_StandardSQL: Führe Datenbank-SQLs aus (" & strValue & ")"
                                    ' _LastDebugInfo already holds the statement text, so an error
                                    ' that escapes elsewhere can be traced to the last statement
                                    ' started.
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strValue, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Next
                End If
            End If


            'Gelöschte Arten in allen Feldern ersetzen durch die neuen (bzw. Dummy-Art, wenn noch keine neue Art verfügbar ist)
            RaiseEvent LogAction("DoWork_StandardSQL: Prüfe gelöschte Arten")
            ' Processes each pair from _DeleteArten in turn: the old ID (Key) is replaced by the
            ' new ID (Value) in every referencing column, mappings are moved or merged, and then
            ' the old species row is deleted.
            lngMaxValue = 0
            For Each aRow As KeyValuePair(Of Integer, Integer) In _DeleteArten
                lngMaxValue += 1
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Art wird gelöscht: " & lngMaxValue & " von " & _DeleteArten.Count
                End If
                ' In the five UpdateFieldValue calls here, the value argument is the new ID
                ' followed by ",Date_Changed=" and strNow, so each SET also stamps the change
                ' date. For example, Key 123 and Value 456 yield ID_Art=456,Date_Changed=… WHERE
                ' ID_Art=123, skipping data records locked under ID_Entity 1.
                Me._LastDebugInfo = "DoWork_StandardSQL: Prüfe gelöschte Arten (ID_Art: " & aRow.Key.ToString & ")"


                'Aktualisieren
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblDaten",
                                              "ID_Art", aRow.Value.ToString & ",Date_Changed=" & strNow,
                                              "ID_Art=" & aRow.Key.ToString & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                              5000,
                                              Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)
                ' Same replacement for the species stored as a negative record on data rows.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblDaten",
                                              "ID_Art_Negativnachweis", aRow.Value.ToString & ",Date_Changed=" & strNow,
                                              "ID_Art_Negativnachweis=" & aRow.Key.ToString & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                              5000,
                                              Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)
                ' Same replacement for the not-mapped species column of data rows.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblDaten",
                                              "ID_Art_NichtKartiert", aRow.Value.ToString & ",Date_Changed=" & strNow,
                                              "ID_Art_NichtKartiert=" & aRow.Key.ToString & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                              5000,
                                              Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)
                ' Records in tblTrash are repointed the same way and filtered against the same
                ' lock list by GUID_Daten.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblTrash",
                                              "ID_Art", aRow.Value.ToString & ",Date_Changed=" & strNow,
                                              "ID_Art=" & aRow.Key.ToString & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                              5000,
                                              Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)
                ' Locations referencing the old species through ID_Art_FFH_BFN are repointed,
                ' except locations locked under ID_Entity 2.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblGeometrie",
                                              "ID_Art_FFH_BFN", aRow.Value.ToString & ",Date_Changed=" & strNow,
                                              "ID_Art_FFH_BFN=" & aRow.Key.ToString & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)",
                                              5000,
                                              Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)

                'SQL für Literatur-Mapping ausführen 
                rsData = _App.NetObjects.Access.GetDataSet(Me.DataBase.OLEDBConnection, "SELECT * FROM tblLiteraturMapping WHERE ID_Art=" & aRow.Key.ToString,
                                DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                ' rsData is reused here because the stored-SQL loop that read it has already
                ' finished. Each literature mapping of the old species is either moved to the new
                ' species or dropped as a duplicate.
                If Not rsData Is Nothing Then
                    For Each rData As DataRow In rsData.Tables(0).Rows
                        ' NZ turns NULL GUIDs into "", which the branch below treats as "no data
                        ' record".
                        Dim strGUID_Literatur As String = clsGlobalFunctions.NZ(rData("GUID_Literatur"), "").ToString
                        Dim strGUID_Daten As String = clsGlobalFunctions.NZ(rData("GUID_Daten"), "").ToString
                        ' ID_Mapping identifies the row to update or delete; a NULL ID becomes 0.
                        Dim lngID_Relation As Integer = CInt(clsGlobalFunctions.NZ(rData("ID_Mapping"), 0))
                        Dim blnUpdateRelation As Boolean = False

                        ' A mapping without a data record is a duplicate if the new species
                        ' already has a mapping to the same literature that also has GUID_Daten
                        ' NULL.
                        If strGUID_Daten.Trim = "" Then
                            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblLiteraturMapping", "ID_Art=" & aRow.Value.ToString & " AND GUID_Literatur=" & clsGlobalFunctions.FormatGUID(strGUID_Literatur, DataBase.OLEDBConnection, ",", True) & " AND GUID_Daten IS NULL",
                                                              DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) = 0 Then blnUpdateRelation = True
                        Else
                            ' A mapping with a data record is a duplicate only if the new species
                            ' already has a mapping with both the same literature and the same
                            ' data GUID.
                            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblLiteraturMapping", "ID_Art=" & aRow.Value.ToString & " AND GUID_Literatur=" & clsGlobalFunctions.FormatGUID(strGUID_Literatur, DataBase.OLEDBConnection, ",", True) & " AND GUID_Daten=" & clsGlobalFunctions.FormatGUID(strGUID_Daten, DataBase.OLEDBConnection, ",", True),
                                                              DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) = 0 Then blnUpdateRelation = True
                        End If
                        ' With no existing twin, the row is repointed to the new species.
                        ' Otherwise it is deleted, which leaves exactly one mapping per literature
                        ' and data pair for the new species.
                        If blnUpdateRelation Then
                            strValue = "UPDATE tblLiteraturMapping SET ID_Art=" & aRow.Value.ToString & " WHERE ID_Mapping=" & lngID_Relation
                        Else
                            strValue = "DELETE FROM tblLiteraturMapping WHERE ID_Mapping=" & lngID_Relation
                        End If

                        ' A linked data record gets its change date refreshed through
                        ' UpdateChangeDateByGUID, whether the mapping was moved or deleted.
                        If strGUID_Daten.Trim <> "" Then Call clsGlobalFunctions.UpdateChangeDateByGUID(Me._App, clsCloudTables.eCloudTables.tblDaten, strGUID_Daten, "")

                        ' Unlike the stored statements, a failure here is not caught locally and
                        ' aborts the whole run.
                        _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strValue, DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                    Next
                End If


                'SQL für Artengruppen-Mapping ausführen (Spezielle Gruppe)
                rsData = _App.NetObjects.Access.GetDataSet(Me.DataBase.OLEDBConnection, "SELECT * FROM tblArtengruppenMapping WHERE ID_Art=" & aRow.Key.ToString,
                                DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                ' Species group mappings follow the same move-or-delete rule, keyed by
                ' ID_SpezielleGruppe instead of literature and data.
                If Not rsData Is Nothing Then
                    For Each rData As DataRow In rsData.Tables(0).Rows
                        Dim lngID_SpezielleGruppe As Integer = CInt(clsGlobalFunctions.NZ(rData("ID_SpezielleGruppe"), 0))
                        Dim blnUpdateRelation As Boolean = False

                        ' The mapping counts as a duplicate if the new species is already in the
                        ' same special group.
                        If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblArtengruppenMapping", "ID_Art=" & aRow.Value.ToString & " AND ID_SpezielleGruppe=" & lngID_SpezielleGruppe,
                                                          DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) = 0 Then blnUpdateRelation = True

                        ' Rows are addressed by old species ID and group rather than by a row ID,
                        ' so every old-species row in that group is changed together.
                        If blnUpdateRelation Then
                            strValue = "UPDATE tblArtengruppenMapping SET ID_Art=" & aRow.Value.ToString & " WHERE ID_Art=" & aRow.Key.ToString & " AND ID_SpezielleGruppe=" & lngID_SpezielleGruppe
                        Else
                            strValue = "DELETE FROM tblArtengruppenMapping WHERE ID_Art=" & aRow.Key.ToString & " AND ID_SpezielleGruppe=" & lngID_SpezielleGruppe
                        End If

                        ' This call passes True as its last argument, whereas the literature
                        ' mapping call passes False.
                        _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strValue, DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
                    Next
                End If

                'Art löschen
                _App.NetObjects.Access.DeleteRows(Me.DataBase.OLEDBConnection,
                                       "tblArten", "ID_Art=" & aRow.Key.ToString,
                                       1000, Me.DataBase.CommandTimeOut,
                                       Me.DataBase.OLEDBTransaction, Nothing, False, True, False)

                ' One step per deleted species, after every reference has been moved and its
                ' tblArten row deleted in batches.
                Call PerfomProgressStep()
            Next

            ' lngMaxValue now holds the highest ID_Version in tblArten. The DELETE below uses it
            ' as a cutoff.
            lngMaxValue = CInt(_App.NetObjects.Access.DMax(Me.DataBase.OLEDBConnection, "ID_Version", "tblArten", "", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True))
            ' Deletes species listed as old in tblDeletedArten, unless that list entry is flagged
            ' deleted, and only if their ID_Version is below the current maximum. For example,
            ' with a maximum of 12, a listed species at version 11 is removed and one at version
            ' 12 is kept.
            _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, "DELETE FROM tblArten WHERE tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE NOT tblDeletedArten.Flag_Deleted=1) AND tblArten.ID_Version < " & lngMaxValue,
                                           Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)

            ' Assigns the Beringung find type to records that have none but carry
            ' Flag_Beringung=1.
            If intBeringtWahr > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Beringungen (True)")
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Beringungen werden aktualisiert (Flag_Beringung=True)"
                End If

                ' On SQL Server the update runs in chunks of 10000 rows. Every other DBMS uses one
                ' unbounded statement.
                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        ' The loop repeats until Execute reports no affected rows. Once a row's
                        ' ID_FundTyp holds a value other than 0, it no longer matches the WHERE
                        ' clause and drops out of later passes.
                        Do
                            intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (10000) tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Beringung & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE (ID_FundTyp IS NULL OR ID_FundTyp=0) AND Flag_Beringung=1",
                                                             DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                        Loop Until intUntilLoopCount <= 0
                    ' Single-statement form for all other DBMS, with the same SET and WHERE as the
                    ' SQL Server chunk.
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Beringung & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE (ID_FundTyp IS NULL OR ID_FundTyp=0) AND Flag_Beringung=1",
                                                             DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End Select
                Call PerfomProgressStep()
            End If

            ' Assigns Wiederfund to untyped records of ID_AddIN 13 or 14 whose Flag_Beringung is 0
            ' or NULL, using the same chunking by DBMS as the step above.
            If intBeringtFalse > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Beringungen (False)")
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Beringungen werden aktualisiert (Flag_Beringung=False)"
                End If

                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        Do
                            ' The WHERE matches the count in intBeringtFalse, so the chunked loop
                            ' ends once those rows are typed.
                            intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (10000) tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE (ID_FundTyp IS NULL OR ID_FundTyp=0) AND (Flag_Beringung=0 OR Flag_Beringung IS NULL) AND ID_AddIN IN (13,14)",
                                                             DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                        Loop Until intUntilLoopCount <= 0
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE (ID_FundTyp IS NULL OR ID_FundTyp=0) AND (Flag_Beringung=0 OR Flag_Beringung IS NULL) AND ID_AddIN IN (13,14)",
                                                             DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End Select

                Call PerfomProgressStep()
            End If

            ' The code 260 step re-runs its own count, limited to ID_AddIn 13 and 14, instead of
            ' using the broader count made for the progress total.
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection,
                                                "*", "tblDaten", "ID_FundTyp=260 AND ID_AddIn IN (13,14)",
                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Fundtyp (Beringungen)")
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Beringungen werden aktualisiert (Beringungen)"
                End If

                ' Code 260 becomes eFundTyp.Beringung. The SQL Server loop relies on the changed
                ' code no longer matching ID_Fundtyp=260.
                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        Do
                            intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (10000) tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Beringung & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=260 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                        Loop Until intUntilLoopCount <= 0
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Beringung & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=260 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End Select
                Call PerfomProgressStep()
            End If

            ' Code 261 becomes Wiederfund, for ID_AddIn 13 and 14 only.
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection,
                                                "*", "tblDaten", "ID_FundTyp=261 AND ID_AddIn IN (13,14)",
                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Fundtyp (Wiederfunde)")
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Beringungen werden aktualisiert (Wiederfunde)"
                End If

                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        Do
                            intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (10000) tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=261 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                        Loop Until intUntilLoopCount <= 0
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=261 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End Select
                Call PerfomProgressStep()
            End If

            ' Code 262 becomes eFundTyp.Umberingung.
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection,
                                                "*", "tblDaten", "ID_FundTyp=262 AND ID_AddIn IN (13,14)",
                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Fundtyp (Umberingungen: ID_FundTyp=262)")
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Beringungen werden aktualisiert (Umberingungen)"
                End If
                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        Do
                            intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (10000) tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Umberingung & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=262 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                        Loop Until intUntilLoopCount <= 0
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Umberingung & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=262 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End Select
                Call PerfomProgressStep()
            End If

            ' Code 263 also becomes Wiederfund, the same target as code 261.
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection,
                                                "*", "tblDaten", "ID_FundTyp=263 AND ID_AddIn IN (13,14)",
                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Fundtyp (Ringablesungen: ID_FundTyp=263)")
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Beringungen werden aktualisiert (Ringablesungen)"
                End If
                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        Do
                            intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (10000) tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=263 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                        Loop Until intUntilLoopCount <= 0
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=263 AND ID_AddIn IN (13,14)",
                                                            DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End Select
                Call PerfomProgressStep()
            End If

            ' Code 543 is remapped to Wiederfund as well. It has no term in the progress total,
            ' but still calls PerfomProgressStep.
            If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection,
                                                "*", "tblDaten", "ID_FundTyp=543 AND ID_AddIn IN (13,14)",
                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False) > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Fundtyp (Ringablesungen: ID_FundTyp=543)")
                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Beringungen werden aktualisiert (Ringablesungen)"
                End If

                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        Do
                            intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (10000) tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=543 AND ID_AddIn IN (13,14)",
                                                                DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                        Loop Until intUntilLoopCount <= 0
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET ID_FundTyp=" & clsEnums.eFundTyp.Wiederfund & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE ID_Fundtyp=543 AND ID_AddIn IN (13,14)",
                                                                DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                End Select
                Call PerfomProgressStep()
            End If

            ' Converts Anrede text on observers into the ID of the matching reference entry.
            If intAnredenCount > 0 Then

                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Anrede")

                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Anrede wird aktualisiert"
                End If

                ' Only visible ID_UF 92 entries whose text is used by an unlocked observer
                ' (ID_Entity 3) are read.
                rsData = DataBase.GetDataset("SELECT ItemValue AS Anrede, ID_URef AS ID_Anrede FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=92 AND ItemValue IN (SELECT DISTINCT Anrede FROM tblBeobachter WHERE NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0))")

                ' Each reference row updates every unlocked observer whose Anrede matches its
                ' text. ID_Anrede is set and the text is cleared, so converted rows do not match
                ' again on a later run.
                For Each rData As DataRow In rsData.Tables(0).Rows
                    ' Single quotes in the text are doubled before it is placed inside the LIKE
                    ' literal. The comparison is LIKE, not =.
                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblBeobachter SET ID_Anrede=" & clsGlobalFunctions.NZ(rData("ID_Anrede"), 0) & ",Anrede=NULL WHERE Anrede LIKE '" & clsGlobalFunctions.NZ(rData("Anrede"), "").ToString.Replace("'", "''") & "' AND NOT GUID_Beobachter IN (" & "SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0" & ")",
                                                    DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)

                    Call PerfomProgressStep()
                Next

                ' One additional step after the loop, on top of one step per reference row.
                Call PerfomProgressStep()
            End If

            ' Moves KoordinateGenehmigung into Lagebeschreibung, but only if both columns exist in
            ' tblAufnahme. Afterwards the source column is emptied so the move is not repeated.
            If _App.NetObjects.Access.ExistField(Me.DataBase.OLEDBConnection, "tblAufnahme", "Lagebeschreibung", Me.DataBase.OLEDBTransaction) AndAlso
                _App.NetObjects.Access.ExistField(Me.DataBase.OLEDBConnection, "tblAufnahme", "KoordinateGenehmigung", Me.DataBase.OLEDBTransaction) Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aufnahme Lagebeschreibung")
                Select Case DataBase.DBMS
                    Case eDBMS.eSQLServer
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection,
                                                    "UPDATE tblAufnahme SET Lagebeschreibung=KoordinateGenehmigung, KoordinateGenehmigung=NULL WHERE NOT KoordinateGenehmigung IS NULL",
                                                    DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                    ' The Oracle branch tests and writes '' where the other branches use NULL.
                    Case eDBMS.eOracle
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection,
                                                    "UPDATE tblAufnahme SET Lagebeschreibung=KoordinateGenehmigung, KoordinateGenehmigung='' WHERE NOT KoordinateGenehmigung=''",
                                                    DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                    Case eDBMS.ePostGreSQL
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection,
                                                    "UPDATE tblAufnahme SET Lagebeschreibung=KoordinateGenehmigung, KoordinateGenehmigung=NULL WHERE NOT KoordinateGenehmigung IS NULL",
                                                    DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection,
                                                    "UPDATE tblAufnahme SET Lagebeschreibung=KoordinateGenehmigung, KoordinateGenehmigung=NULL WHERE NOT KoordinateGenehmigung IS NULL",
                                                    DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                End Select
            End If

            'Anzahl-Felder aktualisieren 
            lngMaxValue = 0
            ' Each _AnzahlValues entry is a distinct text found in tblDaten.Anzahl. It is matched
            ' against patterns in a fixed order: plain integer, C1 to C3, range, lower bound,
            ' approximate, and finally move-to-Details. The first pattern that fits handles it.
            For Each strValue In _AnzahlValues
                ' The LogAction event is raised once per entry, not once for the whole step.
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Anzahl-Werte")
                lngMaxValue += 1

                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Anzahl wird aktualisiert: " & lngMaxValue & " von " & _AnzahlValues.Count
                End If
                ' The step is counted before any parsing, so blank and unparsed entries still
                ' advance the bar.
                Call PerfomProgressStep()

                ' Blank entries are skipped. A whole number without comma or dot is taken as an
                ' exact count; for example, "12" sets Anzahl_Min=12, clears Anzahl_Max and Anzahl,
                ' and sets ID_GenauigkeitAnzahl 256.
                If strValue.Trim = "" Then
                    'Leeres SQL-Statement wird übersprungen
                ElseIf clsGlobalFunctions.IsNumber(strValue.Trim) And strValue.Contains(",") = False And strValue.Contains(".") = False Then
                    ' Every UPDATE in this loop matches rows by the untrimmed entry text, and
                    ' every one sets Anzahl to NULL. Updated rows therefore leave the match set,
                    ' which is what ends each SQL Server TOP (5000) loop.
                    Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (" & strValue & ")"
                    Select Case DataBase.DBMS
                        Case eDBMS.eSQLServer
                            Do
                                ' Chunked form: repeats until Execute returns 0 rows.
                                intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=" & CInt(strValue.Trim) & ",Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=" & 256 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            Loop Until intUntilLoopCount <= 0
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            ' Oracle and PostgreSQL compare with UPPER on both sides, so the match
                            ' ignores case there. The other branches use plain equality.
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten Set Anzahl_Min=" & CInt(strValue.Trim) & ", Anzahl_Max = NULL, Anzahl = NULL, ID_GenauigkeitAnzahl = " & 256 & ", Date_Changed = " & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                        Case Else
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten Set Anzahl_Min=" & CInt(strValue.Trim) & ", Anzahl_Max = NULL, Anzahl = NULL, ID_GenauigkeitAnzahl = " & 256 & ", Date_Changed = " & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                    End Select

                ElseIf strValue.ToLower.Contains("c1") Then
                    ' Text containing "c1" in any case clears all count fields and records
                    ' eNachweissicherheit.C1 instead. Because the c1 test comes first, a text
                    ' containing both c1 and c2 is treated as C1.
                    Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (" & strValue & ")"
                    Select Case DataBase.DBMS
                        Case eDBMS.eSQLServer
                            Do
                                ' ID_GenauigkeitAnzahl is set to 0 here because no number is
                                ' stored.
                                intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C1 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            Loop Until intUntilLoopCount <= 0
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C1 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                        Case Else
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C1 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                               DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                    End Select
                ElseIf strValue.ToLower.Contains("c2") Then
                    ' Same handling for "c2", mapped to eNachweissicherheit.C2.
                    Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (" & strValue & ")"
                    Select Case DataBase.DBMS
                        Case eDBMS.eSQLServer
                            Do
                                intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C2 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            Loop Until intUntilLoopCount <= 0
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C2 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                        Case Else
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C2 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                    End Select
                ElseIf strValue.ToLower.Contains("c3") Then
                    ' Same handling for "c3", mapped to eNachweissicherheit.C3.
                    Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (" & strValue & ")"
                    Select Case DataBase.DBMS
                        Case eDBMS.eSQLServer
                            Do
                                intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C3 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            Loop Until intUntilLoopCount <= 0
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C3 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                        Case Else
                            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,ID_Nachweissicherheit=" & clsEnums.eNachweissicherheit.C3 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                    End Select
                Else
                    ' A range needs a "-" or the word "bis". Entries that fail the range checks
                    ' fall through to the lower-bound and approximate tests below.
                    If (strValue.Contains("-") Or strValue.ToLower.Contains("bis")) Then
                        'Format Beispiel: 1-10
                        Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (" & strValue & ")"
                        ' "bis" is turned into "-" after lower-casing, so "5 bis 10" becomes "5 -
                        ' 10" and splits into "5 " and " 10".
                        Dim strTempWert As String = strValue.ToLower.Replace("bis", "-")
                        ' Splitting on "-" means a text such as "1-2-3" yields three parts and
                        ' fails the length test.
                        Dim strArray() As String = strTempWert.Trim.Split("-"c)
                        Dim blnIsNumber As Boolean = True

                        ' Exactly two parts are required.
                        If Not strArray.Length = 2 Then blnIsNumber = False

                        ' Both parts must pass IsNumber and contain neither comma nor dot, so
                        ' "1,5-3" or "2.5-4" is not treated as a range.
                        If blnIsNumber And Not clsGlobalFunctions.IsNumber(strArray(0)) Then blnIsNumber = False
                        If blnIsNumber And Not clsGlobalFunctions.IsNumber(strArray(1)) Then blnIsNumber = False
                        If blnIsNumber And strArray(0).Contains(",") Then blnIsNumber = False
                        If blnIsNumber And strArray(1).Contains(",") Then blnIsNumber = False
                        If blnIsNumber And strArray(0).Contains(".") Then blnIsNumber = False
                        If blnIsNumber And strArray(1).Contains(".") Then blnIsNumber = False

                        ' A valid range stores the lower part in Anzahl_Min and the upper part in
                        ' Anzahl_Max, with ID_GenauigkeitAnzahl 319. For example, "5 bis 10" gives
                        ' 5 and 10.
                        If blnIsNumber Then
                            Select Case DataBase.DBMS
                                Case eDBMS.eSQLServer
                                    Do
                                        ' CInt is applied to the trimmed parts, so the spaces left
                                        ' by the "bis" replacement do no harm.
                                        intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=" & CInt(strArray(0).Trim) & ",Anzahl_Max=" & CInt(strArray(1).Trim) & ",Anzahl=NULL,ID_GenauigkeitAnzahl=" & 319 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                    Loop Until intUntilLoopCount <= 0
                                Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=" & CInt(strArray(0).Trim) & ",Anzahl_Max=" & CInt(strArray(1).Trim) & ",Anzahl=NULL,ID_GenauigkeitAnzahl=" & 319 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                Case Else
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=" & CInt(strArray(0).Trim) & ",Anzahl_Max=" & CInt(strArray(1).Trim) & ",Anzahl=NULL,ID_GenauigkeitAnzahl=" & 319 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            End Select

                            ' Continue For skips the remaining pattern tests once a range has been
                            ' written.
                            Continue For

                        End If
                    End If

                    ' A lower bound is recognised by ">", "mehr als" or "über" anywhere in the
                    ' text.
                    If strValue.Contains(">") Or strValue.ToLower.Contains("mehr als") Or strValue.ToLower.Contains("über") Then
                        'Format Beispiel: >10
                        Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (" & strValue & ")"
                        ' Strips the marker words one after another and trims after each, so ">
                        ' 10" and "Mehr als 10" both end as "10".
                        strID = strValue.Replace(">", "").Trim.ToLower
                        strID = strID.Replace("mehr als", "").Trim
                        strID = strID.Replace("über", "").Trim
                        ' Only a plain whole number left after stripping is accepted. Otherwise
                        ' the entry goes on to the approximate test.
                        If clsGlobalFunctions.IsNumber(strID.Trim) And strID.Contains(",") = False And strID.Contains(".") = False Then

                            Select Case DataBase.DBMS
                                Case eDBMS.eSQLServer
                                    Do
                                        ' The bound is stored as Anzahl_Min with no maximum and
                                        ' ID_GenauigkeitAnzahl 257.
                                        intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=" & CInt(strID.Trim) & ",Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=" & 257 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                    Loop Until intUntilLoopCount <= 0
                                Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=" & CInt(strID.Trim) & ",Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=" & 257 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                Case Else
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=" & CInt(strID.Trim) & ",Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=" & 257 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            End Select

                            Continue For
                        End If
                    End If

                    ' Any text containing "ca" is tried as an approximate count, even when those
                    ' letters sit inside a longer word.
                    If strValue.ToLower.Contains("ca") Then
                        'Format Beispiel: ca.10
                        Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (" & strValue & ")"
                        ' "ca." is removed before "ca", so "ca. 10" and "ca10" both leave "10".
                        strID = strValue.ToLower.Replace("ca.", "").Trim
                        strID = strID.Replace("ca", "").Trim
                        ' Accepted only if what remains is a whole number. Otherwise the entry
                        ' falls through to the Details move.
                        If clsGlobalFunctions.IsNumber(strID.Trim) And strID.Contains(",") = False And strID.Contains(".") = False Then

                            Select Case DataBase.DBMS
                                Case eDBMS.eSQLServer
                                    Do
                                        ' An approximate count is stored as Anzahl_Min with
                                        ' ID_GenauigkeitAnzahl 258.
                                        intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=" & CInt(strID.Trim) & ",Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=" & 258 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                    Loop Until intUntilLoopCount <= 0
                                Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=" & CInt(strID.Trim) & ",Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=" & 258 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                Case Else
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=" & CInt(strID.Trim) & ",Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=" & 258 & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            End Select

                            Continue For
                        End If
                    End If

                    ' Text no pattern accepted is moved into Details so it is kept, and all count
                    ' fields are cleared.
                    Me._LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Anzahl-Werte (Restbestand: " & strValue & ")"
                    'Alle weiteren strValue in Details umziehen
                    Select Case DataBase.DBMS
                        ' Reads the distinct Details values of the matching rows, so rows that
                        ' already have a note keep it with the count text appended.
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT DISTINCT Details AS Details FROM tblDaten WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "')",
                                                DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                        Case Else
                            rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT DISTINCT Details AS Details FROM tblDaten WHERE Anzahl='" & strValue.Replace("'", "''") & "'",
                                                DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                    End Select

                    ' This loop assumes GetDataSet returned a dataset, unlike the places above
                    ' that test rsData for Nothing.
                    For Each rData As DataRow In rsData.Tables(0).Rows
                        ' Rows with a note get ", Anzahl: " and the original text appended. For
                        ' example, Details "Nest" with Anzahl "viele" becomes "Nest, Anzahl:
                        ' viele".
                        If clsGlobalFunctions.NZ(rData("Details"), "") <> "" Then
                            Select Case DataBase.DBMS
                                Case eDBMS.eSQLServer
                                    Do
                                        ' The WHERE also matches the old Details value. The rows
                                        ' this statement rewrites therefore stop matching, which
                                        ' ends the chunk loop.
                                        intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,Details='" & clsGlobalFunctions.NZ(rData("Details"), "").ToString.Replace("'", "''") & ", Anzahl: " & strValue.Replace("'", "''") & "'" & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "' AND Details='" & clsGlobalFunctions.NZ(rData("Details"), "").ToString.Replace("'", "''") & "'",
                                                                DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                    Loop Until intUntilLoopCount <= 0
                                Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,Details='" & clsGlobalFunctions.NZ(rData("Details"), "").ToString.Replace("'", "''") & ", Anzahl: " & strValue.Replace("'", "''") & "'" & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "') AND UPPER(Details)=UPPER('" & clsGlobalFunctions.NZ(rData("Details"), "").ToString.Replace("'", "''") & "')",
                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                Case Else
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,Details='" & clsGlobalFunctions.NZ(rData("Details"), "").ToString.Replace("'", "''") & ", Anzahl: " & strValue.Replace("'", "''") & "'" & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "' AND Details='" & clsGlobalFunctions.NZ(rData("Details"), "").ToString.Replace("'", "''") & "'",
                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            End Select
                        Else
                            ' Rows without a note get the count text itself as their Details.
                            Select Case DataBase.DBMS
                                Case eDBMS.eSQLServer
                                    Do
                                        intUntilLoopCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE TOP (5000) tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,Details='" & strValue.Replace("'", "''") & "',Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "' AND (Details='' OR Details IS NULL)",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                    Loop Until intUntilLoopCount <= 0
                                Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                    ' The Oracle and PostgreSQL form only tests Details IS NULL.
                                    ' The other branches also accept ''.
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,Details='" & strValue.Replace("'", "''") & "',Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE UPPER(Anzahl)=UPPER('" & strValue.Replace("'", "''") & "') AND Details IS NULL",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                                Case Else
                                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDaten SET Anzahl_Min=NULL,Anzahl_Max=NULL,Anzahl=NULL,ID_GenauigkeitAnzahl=0,Details='" & strValue.Replace("'", "''") & "',Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection) & " WHERE Anzahl='" & strValue.Replace("'", "''") & "' AND (Details='' OR Details IS NULL)",
                                                                        DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                            End Select
                        End If
                    Next
                End If
            Next

            ' Each negative entry pairs a text with a category. clsArt resolves the text to a
            ' species, and matching detail rows are turned into that negative-record species.
            If _NegativData.Count > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Negativnachweise")
                lngMaxValue = 0
                ' A single clsArt instance is reused for every entry; each call to ArtFromString
                ' sets it to the entry's resolved species.
                Dim objNewArt As New clsArt(Me._App)
                For Each udtNegativData As clsDataMaintenance.udtNegativData In _NegativData
                    lngMaxValue += 1
                    If Not Me.Progress Is Nothing Then
                        Me.Progress.IsShowFooterText = True
                        Me.Progress.FooterText = "Negativnachweise werden aktualisiert: " & lngMaxValue & " von " & _NegativData.Count
                    End If
                    Call PerfomProgressStep()

                    ' Entries whose text ArtFromString cannot resolve for the category are left
                    ' untouched.
                    If objNewArt.ArtFromString(udtNegativData.Negativnachweis, udtNegativData.ID_Kategorie, False) Then
                        Select Case DataBase.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                ' The UPDATE runs before the DELETE because its subquery finds the
                                ' data rows through the very tblDetails rows the DELETE removes.
                                DataBase.Execute("UPDATE tblDaten SET ID_Art_Negativnachweis=" & objNewArt.ID_Art & " WHERE GUID_Daten IN (SELECT tblDaten.GUID_Daten FROM tblDetails INNER JOIN tblDaten ON tblDetails.GUID_Daten = tblDaten.GUID_Daten WHERE UPPER(tblDetails.Wert)=UPPER('" & Replace(udtNegativData.Negativnachweis, "'", "''") & "') AND tblDaten.ID_Kategorie=" & udtNegativData.ID_Kategorie & ")")
                                ' Afterwards the detail rows carrying the text are deleted for
                                ' that category, so the same text is not converted twice.
                                DataBase.Execute("DELETE FROM tblDetails WHERE GUID_Details IN (SELECT tblDetails.GUID_Details FROM tblDetails INNER JOIN tblDaten ON tblDetails.GUID_Daten = tblDaten.GUID_Daten WHERE UPPER(tblDetails.Wert)=UPPER('" & Replace(udtNegativData.Negativnachweis, "'", "''") & "') AND tblDaten.ID_Kategorie=" & udtNegativData.ID_Kategorie & ")")
                            Case Else
                                DataBase.Execute("UPDATE tblDaten SET ID_Art_Negativnachweis=" & objNewArt.ID_Art & " WHERE GUID_Daten IN (SELECT tblDaten.GUID_Daten FROM tblDetails INNER JOIN tblDaten ON tblDetails.GUID_Daten = tblDaten.GUID_Daten WHERE tblDetails.Wert='" & Replace(udtNegativData.Negativnachweis, "'", "''") & "' AND tblDaten.ID_Kategorie=" & udtNegativData.ID_Kategorie & ")")
                                DataBase.Execute("DELETE FROM tblDetails WHERE GUID_Details IN (SELECT tblDetails.GUID_Details FROM tblDetails INNER JOIN tblDaten ON tblDetails.GUID_Daten = tblDaten.GUID_Daten WHERE tblDetails.Wert='" & Replace(udtNegativData.Negativnachweis, "'", "''") & "' AND tblDaten.ID_Kategorie=" & udtNegativData.ID_Kategorie & ")")
                        End Select
                    End If
                Next
            End If

            ' Moves Erfassungsname values from tblDatenZusatz to tblDaten, 500 records at a time,
            ' for each name in _Erfassungsnamen.
            If _Erfassungsnamen.Count > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Erfassungsnamen")
                lngMaxValue = 0
                For Each strValue In _Erfassungsnamen
                    lngMaxValue += 1
                    If Not Me.Progress Is Nothing Then
                        Me.Progress.IsShowFooterText = True
                        Me.Progress.FooterText = "Erfassungsnamen werden aktualisiert: " & lngMaxValue & " von " & _Erfassungsnamen.Count
                    End If
                    Call PerfomProgressStep()
                    ' Blank names are skipped but still counted as a step.
                    If strValue.Trim = "" Then
                        'Leeres SQL-Statement wird übersprungen
                    Else
                        ' Only SQL Server, PostgreSQL and Oracle have a branch here; for other
                        ' DBMS values this move does not run.
                        Select Case DataBase.DBMS
                            Case eDBMS.eSQLServer
                                Do
                                    ' The first statement copies the name onto tblDaten for the
                                    ' first 500 GUIDs in GUID order. The loop exits once this copy
                                    ' affects no rows.
                                    If DataBase.Execute("UPDATE tblDaten SET Erfassungsname='" & strValue.Replace("'", "''") & "' WHERE GUID_Daten IN (SELECT TOP 500 GUID_Daten FROM tblDatenZusatz WHERE Erfassungsname='" & strValue.Replace("'", "''") & "' ORDER BY GUID_Daten)") = 0 Then Exit Do
                                    ' The second statement blanks the same 500 GUIDs in
                                    ' tblDatenZusatz, so the next pass selects the following 500.
                                    ' Swapping the two statements would blank the names before
                                    ' they are copied.
                                    DataBase.Execute("UPDATE tblDatenZusatz SET Erfassungsname='' WHERE GUID_Daten IN (SELECT TOP 500 GUID_Daten FROM tblDatenZusatz WHERE Erfassungsname='" & strValue.Replace("'", "''") & "' ORDER BY GUID_Daten)")
                                Loop
                            Case eDBMS.ePostGreSQL
                                Do
                                    ' PostgreSQL uses LIMIT and a case-insensitive match.
                                    If DataBase.Execute("UPDATE tblDaten SET Erfassungsname='" & strValue.Replace("'", "''") & "' WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDatenZusatz WHERE UPPER(Erfassungsname)=UPPER('" & strValue.Replace("'", "''") & "') LIMIT 500)") = 0 Then Exit Do
                                    DataBase.Execute("UPDATE tblDatenZusatz SET Erfassungsname='' WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDatenZusatz WHERE UPPER(Erfassungsname)=UPPER('" & strValue.Replace("'", "''") & "') LIMIT 500)")
                                Loop
                            Case eDBMS.eOracle
                                Do
                                    ' Oracle limits the batch with ROWNUM < 500 and matches with
                                    ' UPPER on both sides.
                                    If DataBase.Execute("UPDATE tblDaten SET Erfassungsname='" & strValue.Replace("'", "''") & "' WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDatenZusatz WHERE UPPER(Erfassungsname)=UPPER('" & strValue.Replace("'", "''") & "') AND ROWNUM < 500)") = 0 Then Exit Do
                                    DataBase.Execute("UPDATE tblDatenZusatz SET Erfassungsname='' WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDatenZusatz WHERE UPPER(Erfassungsname)=UPPER('" & strValue.Replace("'", "''") & "') AND ROWNUM < 500)")
                                Loop
                        End Select
                    End If
                Next
            End If

            ' Clears placeholder Erfassungsname texts on unlocked data rows, so the fill step
            ' below can set real names.
            Select Case DataBase.DBMS
                Case eDBMS.eOracle, eDBMS.ePostGreSQL
                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    ' The "- Nicht eingepflegte Art -" text is only cleared where the record has
                    ' an ID_UF 3 detail, which is the source the second fill statement below
                    ' copies from.
                    _strSQL.Append(" WHERE UPPER(Erfassungsname) LIKE UPPER('- Nicht eingepflegte Art -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=3)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    ' The remaining placeholder texts are cleared on all unlocked records, without
                    ' any detail condition.
                    _strSQL.Append(" WHERE UPPER(Erfassungsname) LIKE UPPER('- Dummy-Art -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    _strSQL.Append(" WHERE UPPER(Erfassungsname) LIKE UPPER('- Negativnachweis -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    _strSQL.Append(" WHERE UPPER(Erfassungsname) LIKE UPPER('- Nicht Kartiert -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                Case Else
                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    _strSQL.Append(" WHERE Erfassungsname LIKE '- Nicht eingepflegte Art -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=3)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    _strSQL.Append(" WHERE Erfassungsname LIKE '- Dummy-Art -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    _strSQL.Append(" WHERE Erfassungsname LIKE '- Negativnachweis -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                    _strSQL.Clear()
                    _strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                    _strSQL.Append(" WHERE Erfassungsname LIKE '- Nicht Kartiert -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            End Select

            ' Builds the condition for the count that decides whether the fill step runs: empty
            ' Erfassungsname, species present in tblArten, ID_Art below 10000001, record not
            ' locked.
            _strSQL.Clear()
            Select Case DataBase.DBMS
                Case eDBMS.eOracle
                    _strSQL.Append("NVL(Erfassungsname,' ')=' ' AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                Case eDBMS.ePostGreSQL
                    _strSQL.Append("COALESCE(Erfassungsname,'')='' AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                Case eDBMS.eSQLServer
                    _strSQL.Append("ISNULL(Erfassungsname,'')='' AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                Case Else
                    _strSQL.Append("(Erfassungsname='' OR Erfassungsname IS NULL) AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
            End Select

            ' The count covers ID_Art values up to 10000000, while the fill statements below only
            ' act below 9999991 and between 9999991 and 9999997.
            intUpdateCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblDaten", _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            ' Each maintenance run fills at most about 10000 rows per statement. Rows left over
            ' stay empty until a later run.
            If intUpdateCount > 0 Then
                ' The log shows "10.000 of" the total when more rows are pending than one batch
                ' can fill.
                If intUpdateCount > 10000 Then
                    RaiseEvent LogAction("DoWork_StandardSQL: Leere Erfassungsnamen werden aktualisiert (10.000 von " & clsGlobalFunctions.FormatTausendertrennzeichen(intUpdateCount) & " Elemente)")
                Else
                    RaiseEvent LogAction("DoWork_StandardSQL: Leere Erfassungsnamen werden aktualisiert (" & clsGlobalFunctions.FormatTausendertrennzeichen(intUpdateCount) & " Elemente)")
                End If

                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Leere Erfassungsnamen werden aktualisiert"
                End If

                _strSQL.Clear()
                Select Case DataBase.DBMS
                    Case eDBMS.eOracle
                        ' Oracle sets both columns from a correlated subquery on tblArten. ROWNUM
                        ' <= 10001 bounds the batch.
                        _strSQL.Append("UPDATE tblDaten d SET (d.Erfassungsname, d.Date_Changed) = ")
                        ' The species name is the scientific name and the author joined with a
                        ' space, then trimmed. For example, "Abc def" with a NULL author gives
                        ' "Abc def".
                        _strSQL.Append("(SELECT TRIM(NVL(a.Art_wissenschaftlich, ' ') || ' ' || NVL(a.Autor, ' ')), SYSDATE FROM tblArten a WHERE a.ID_Art = d.ID_Art) ")
                        _strSQL.Append("WHERE NVL(d.Erfassungsname, ' ') = ' ' AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND ROWNUM <= 10001")

                    Case eDBMS.ePostGreSQL
                        ' PostgreSQL picks up to 10000 ID_Daten in a CTE, then updates those rows
                        ' through a join with tblArten.
                        _strSQL.Append("WITH cte AS (SELECT d.ID_Daten FROM tblDaten d JOIN tblArten a ON d.ID_Art = a.ID_Art WHERE COALESCE(d.Erfassungsname,'')='' AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) LIMIT 10000)")
                        _strSQL.Append("UPDATE tblDaten d ")
                        _strSQL.Append("SET Erfassungsname = TRIM(BOTH FROM (COALESCE(a.Art_wissenschaftlich, '') || ' ' || COALESCE(a.Autor, ''))), Date_Changed = NOW() ")
                        _strSQL.Append("FROM tblArten a WHERE d.ID_Art = a.ID_Art AND d.ID_Daten IN (SELECT ID_Daten FROM cte)")


                    Case eDBMS.eSQLServer
                        ' SQL Server uses UPDATE TOP (10000) over a join. The Case Else branch
                        ' below uses the same SQL Server syntax.
                        _strSQL.Append("UPDATE TOP (10000) d SET d.Erfassungsname = RTRIM(LTRIM(ISNULL(a.Art_wissenschaftlich, '') + ' ' + ISNULL(a.Autor, ''))), d.Date_Changed=GETDATE() ")
                        _strSQL.Append("FROM tblDaten AS d INNER JOIN tblArten AS a ON d.ID_Art = a.ID_Art ")
                        _strSQL.Append("WHERE ISNULL(d.Erfassungsname,'')='' AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                    Case Else
                        _strSQL.Append("UPDATE TOP (10000) d SET d.Erfassungsname = RTRIM(LTRIM(ISNULL(a.Art_wissenschaftlich, '') + ' ' + ISNULL(a.Autor, ''))), d.Date_Changed=GETDATE() ")
                        _strSQL.Append("FROM tblDaten AS d INNER JOIN tblArten AS a ON d.ID_Art = a.ID_Art ")
                        _strSQL.Append("WHERE ISNULL(d.Erfassungsname,'')='' AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                End Select
                ' Fills records of ordinary species below 9999991 with that species' name.
                _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                _strSQL.Clear()
                Select Case DataBase.DBMS
                    Case eDBMS.eOracle
                        ' Records with ID_Art from 9999991 to 9999997 take the trimmed ID_UF 3
                        ' detail value as their Erfassungsname.
                        _strSQL.Append("UPDATE tblDaten d SET (d.Erfassungsname, d.Date_Changed) = ")
                        _strSQL.Append("(SELECT TRIM(NVL(a.Wert, ' ')), SYSDATE FROM tblDetails a WHERE a.GUID_Daten = d.GUID_Daten AND a.ID_UF=3) ")
                        _strSQL.Append("WHERE NVL(d.Erfassungsname, ' ') = ' ' AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND ROWNUM <= 10001")

                    Case eDBMS.ePostGreSQL
                        ' Same batch of 10000, using the ID_UF 3 detail as the source instead of
                        ' tblArten.
                        _strSQL.Append("WITH cte AS (SELECT d.ID_Daten FROM tblDaten d JOIN tblDetails a ON d.GUID_Daten = a.GUID_Daten AND a.ID_UF=3 WHERE COALESCE(Erfassungsname,'')='' AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) LIMIT 10000)")
                        _strSQL.Append("UPDATE tblDaten d ")
                        _strSQL.Append("SET Erfassungsname = TRIM(BOTH FROM (COALESCE(a.Wert, ''))), Date_Changed = NOW() ")
                        _strSQL.Append("FROM tblDetails a WHERE d.GUID_Daten = a.GUID_Daten AND a.ID_UF=3 AND d.ID_Daten IN (SELECT ID_Daten FROM cte)")
                    Case eDBMS.eSQLServer
                        _strSQL.Append("UPDATE TOP (10000) d SET d.Erfassungsname = RTRIM(LTRIM(ISNULL(a.Wert, ''))), d.Date_Changed=GETDATE() ")
                        _strSQL.Append("FROM tblDaten AS d INNER JOIN tblDetails AS a ON d.GUID_Daten = a.GUID_Daten AND a.ID_UF=3 ")
                        _strSQL.Append("WHERE ISNULL(d.Erfassungsname,'')='' AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    Case Else
                        _strSQL.Append("UPDATE TOP (10000) d SET d.Erfassungsname = RTRIM(LTRIM(ISNULL(a.Wert, ''))), d.Date_Changed=GETDATE() ")
                        _strSQL.Append("FROM tblDaten AS d INNER JOIN tblDetails AS a ON d.GUID_Daten = a.GUID_Daten AND a.ID_UF=3 ")
                        _strSQL.Append("WHERE ISNULL(d.Erfassungsname,'')='' AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                End Select
                ' Rows without an ID_UF 3 detail are not changed by this statement.
                _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                _strSQL.Clear()
                ' Records in that ID range still NULL afterwards get the "- Nicht eingepflegte Art
                ' -" placeholder. Rows holding '' are not matched by IS NULL.
                _strSQL.Append("UPDATE tblDaten SET Erfassungsname='- Nicht eingepflegte Art -', Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, True))
                _strSQL.Append(" WHERE Erfassungsname IS NULL AND ID_Art BETWEEN 9999991 AND 9999997 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            End If

            'Geprüft-Text aktualisieren
            If _Geprueft_Von.Count > 0 Then
                ' Moves each check-info text from ID_UF 6 detail rows into tblDaten.Geprueft_Info,
                ' 500 records per pass.
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Geprüft (Info)")
                lngMaxValue = 0
                For Each strValue In _Geprueft_Von
                    lngMaxValue += 1
                    If Not Me.Progress Is Nothing Then
                        Me.Progress.IsShowFooterText = True
                        Me.Progress.FooterText = "Geprüft (Info) wird aktualisiert: " & lngMaxValue & " von " & _Geprueft_Von.Count
                    End If
                    Call PerfomProgressStep()
                    If strValue.Trim = "" Then
                        'Leeres SQL-Statement wird übersprungen
                    Else
                        Select Case DataBase.DBMS
                            Case eDBMS.eSQLServer
                                Do
                                    ' The pass copies the text onto the first 500 records in GUID
                                    ' order, and the loop stops once this copy affects no rows.
                                    If DataBase.Execute("UPDATE tblDaten SET Geprueft_Info='" & strValue.Replace("'", "''") & "' WHERE GUID_Daten IN (SELECT TOP 500 GUID_Daten FROM tblDetails WHERE ID_UF=6 AND Wert='" & strValue.Replace("'", "''") & "' ORDER BY GUID_Daten)") = 0 Then Exit Do
                                    ' The DELETE then removes every ID_UF 6 detail of those 500
                                    ' records, so the next pass reaches new records.
                                    DataBase.Execute("DELETE FROM tblDetails WHERE ID_UF=6 AND GUID_Daten IN (SELECT TOP 500 GUID_Daten FROM tblDetails WHERE ID_UF=6 AND Wert='" & strValue.Replace("'", "''") & "' ORDER BY GUID_Daten)")
                                Loop
                            Case eDBMS.ePostGreSQL
                                Do
                                    ' PostgreSQL applies ORDER BY and LIMIT inside the subquery
                                    ' and matches case-insensitively.
                                    If DataBase.Execute("UPDATE tblDaten SET Geprueft_Info='" & strValue.Replace("'", "''") & "' WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=6 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten LIMIT 500)") = 0 Then Exit Do
                                    DataBase.Execute("DELETE FROM tblDetails WHERE ID_UF=6 AND GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=6 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten LIMIT 500)")
                                Loop
                            Case eDBMS.eOracle
                                Do
                                    ' Oracle orders in an inner query and applies ROWNUM outside
                                    ' it, because ROWNUM filtering happens before ORDER BY.
                                    If DataBase.Execute("UPDATE tblDaten SET Geprueft_Info='" & strValue.Replace("'", "''") & "' WHERE GUID_Daten IN (SELECT GUID_Daten FROM (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=6 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten) A WHERE ROWNUM < 500)") = 0 Then Exit Do
                                    DataBase.Execute("DELETE FROM tblDetails WHERE ID_UF=6 AND GUID_Daten IN (SELECT GUID_Daten FROM (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=6 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten) A WHERE ROWNUM < 500)")
                                Loop
                        End Select
                    End If
                Next
            End If

            'Geprüft-Text aktualisieren
            If _Geprueft_Am.Count > 0 Then
                ' Moves ID_UF 110 detail texts into Datum_GeprueftAm, using the same
                ' copy-then-delete pattern as the check info.
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Geprüft am")
                lngMaxValue = 0
                For Each strValue In _Geprueft_Am
                    lngMaxValue += 1
                    If Not Me.Progress Is Nothing Then
                        Me.Progress.IsShowFooterText = True
                        Me.Progress.FooterText = "Geprüft am wird aktualisiert: " & lngMaxValue & " von " & _Geprueft_Am.Count
                    End If
                    Call PerfomProgressStep()
                    ' Only entries IsDate accepts are used. CDate parses them under the current
                    ' culture, so the same text can give a different date on another locale.
                    If Not IsDate(strValue.Trim) Then
                        'Leeres SQL-Statement wird übersprungen
                    Else
                        Select Case DataBase.DBMS
                            Case eDBMS.eSQLServer
                                Do
                                    ' The column gets the parsed date, but the detail rows are
                                    ' still matched by their original text.
                                    If DataBase.Execute("UPDATE tblDaten SET Datum_GeprueftAm=" & clsGlobalFunctions.FormatDate(CDate(strValue.Trim), DataBase.OLEDBConnection) & " WHERE GUID_Daten IN (SELECT TOP 500 GUID_Daten FROM tblDetails WHERE ID_UF=110 AND Wert='" & strValue.Replace("'", "''") & "' ORDER BY GUID_Daten)") = 0 Then Exit Do
                                    DataBase.Execute("DELETE FROM tblDetails WHERE ID_UF=110 AND GUID_Daten IN (SELECT TOP 500 GUID_Daten FROM tblDetails WHERE ID_UF=110 AND Wert='" & strValue.Replace("'", "''") & "' ORDER BY GUID_Daten)")
                                Loop
                            Case eDBMS.ePostGreSQL
                                Do
                                    ' PostgreSQL variant with a case-insensitive match and LIMIT
                                    ' 500.
                                    If DataBase.Execute("UPDATE tblDaten SET Datum_GeprueftAm=" & clsGlobalFunctions.FormatDate(CDate(strValue.Trim), DataBase.OLEDBConnection) & " WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=110 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten LIMIT 500)") = 0 Then Exit Do
                                    DataBase.Execute("DELETE FROM tblDetails WHERE ID_UF=110 AND GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=110 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten LIMIT 500)")
                                Loop
                            Case eDBMS.eOracle
                                Do
                                    If DataBase.Execute("UPDATE tblDaten SET Datum_GeprueftAm=" & clsGlobalFunctions.FormatDate(CDate(strValue.Trim), DataBase.OLEDBConnection) & " WHERE GUID_Daten IN (SELECT GUID_Daten FROM (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=110 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten) A WHERE ROWNUM < 500)") = 0 Then Exit Do
                                    DataBase.Execute("DELETE FROM tblDetails WHERE ID_UF=110 AND GUID_Daten IN (SELECT GUID_Daten FROM (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=110 AND UPPER(Wert)=UPPER('" & strValue.Replace("'", "''") & "') ORDER BY GUID_Daten) A WHERE ROWNUM < 500)")
                                Loop
                        End Select

                    End If
                Next
            End If

            'Räumliche Ausdehnung bei allen Orten aktualisieren
            If _OrteBBox.Count > 0 Then
                ' Recomputes the stored spatial extent for every location GUID in _OrteBBox.
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere räumliche Ausdehnung der Orte")
                lngMaxValue = 0
                For Each strGUID As String In _OrteBBox
                    lngMaxValue += 1
                    If Not Me.Progress Is Nothing Then
                        Me.Progress.IsShowFooterText = True
                        Me.Progress.FooterText = "Räumliche Ausdehnung wird aktualisiert: " & lngMaxValue & " von " & _OrteBBox.Count
                    End If
                    Call PerfomProgressStep()
                    ' The geometry is read from the location itself and written straight back
                    ' through Update_Geometry_Orte. This refreshes the derived extent without
                    ' changing the shape.
                    Dim objGuete As Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(DataBase, strGUID)
                    ' Runs on Me.DataBase, not on the raw OLE DB connection the SQL steps use.
                    _App.NetObjects.Functions.Update_Geometry_Orte(Me.DataBase, strGUID, objGuete, "", True)
                Next
            End If

            ' FFH statements run unchanged and in list order, with no check for blank text.
            If _FFHSQLs.Count > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere FFH-Monitoring-Daten")
                For Each strSQL As String In _FFHSQLs
                    ' No local Try, so one failing statement ends the whole maintenance run.
                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False)
                    Call PerfomProgressStep()
                Next
            End If

            ' Each pass entry is a LIKE pattern on tblDaten.Quelle. Its text up to the first dot
            ' must be the pass number; for example, "2.abc%" gives Durchgang 2 for Quelle values
            ' matching "2.ABC%".
            If _QuelleDurchgaenge.Count > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Durchgänge")
                For Each strValue In _QuelleDurchgaenge
                    ' lngID_Quelle is reused here to hold the index of the first dot.
                    lngID_Quelle = strValue.IndexOf(".")
                    ' Everything before the dot, trimmed, is taken as the pass number.
                    strID = strValue.Substring(0, lngID_Quelle).Trim
                    ' Entries whose prefix is not a number are skipped.
                    If clsGlobalFunctions.IsNumber(strID) Then
                        'SQL-Daten zu Durchgängen hinzufügen
                        _strSQL.Clear()
                        ' Missing tblDatenZusatz rows are inserted first, because the UPDATE below
                        ' only changes existing rows.
                        _strSQL.Append("INSERT INTO tblDatenZusatz (GUID_Daten) SELECT d.GUID_Daten ")
                        _strSQL.Append("FROM tblDaten d LEFT OUTER JOIN tblDatenZusatz dz ON d.GUID_Daten = dz.GUID_Daten ")
                        _strSQL.Append("WHERE dz.GUID_Daten IS NULL AND UPPER(d.Quelle) LIKE " & clsGlobalFunctions.FormatValue(strValue.ToUpper, True, True))
                        Me.DataBase.Execute(_strSQL.ToString)

                        _strSQL.Clear()
                        ' The number text is written into the SQL as is, for every record whose
                        ' upper-cased Quelle matches the upper-cased pattern.
                        _strSQL.Append("UPDATE tblDatenZusatz SET Durchgang=" & strID & " ")
                        _strSQL.Append("WHERE tblDatenZusatz.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE UPPER(Quelle) LIKE " & clsGlobalFunctions.FormatValue(strValue.ToUpper, True, True) & ")")
                        Me.DataBase.Execute(_strSQL.ToString)

                        _strSQL.Clear()
                        ' The change date of the matching data records is stamped, since only
                        ' their tblDatenZusatz rows were edited.
                        _strSQL.Append("UPDATE tblDaten SET Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection) & " ")
                        _strSQL.Append("WHERE UPPER(Quelle) LIKE " & clsGlobalFunctions.FormatValue(strValue.ToUpper, True, True))
                        Me.DataBase.Execute(_strSQL.ToString)
                    End If
                Next
            End If

            'Alle leeren tblDaten-Datensätze aus tblDatenZusatz löschen
            '============================================================================
            _strSQL.Clear()
            ' Builds the condition for a tblDatenZusatz row that carries nothing, with every
            ' column NULL or at its default value. Each DBMS branch expresses the NULL handling in
            ' its own syntax.
            Select Case DataBase.DBMS
                Case eDBMS.eOracle
                    ' Columns listed with a plain =0 or IS NULL test are expected to hold those
                    ' values when unused. A NULL in such a column keeps the row.
                    _strSQL.Append("Geburt IS NULL AND ID_UnklareMeldung=0 AND ID_Geschlecht=0 AND Flag_Publiziert=0 AND Flag_Benachrichtigt=0 AND Tagesdifferenz=0 ")
                    _strSQL.Append("AND Flugstrecke=0 AND wwTagesdifferenz=0 AND wwFlugstrecke=0 AND ID_Koerperseite=0 AND ID_Verletzung=0 AND ID_AktuellerZustand=0 ")
                    _strSQL.Append("AND ID_Biotop=0 AND GUID_Daten_Copy IS NULL AND GUID_Daten_Original IS NULL AND DatumWiedervorlage IS NULL AND ID_Bearbeitungsstatus=0 ")
                    _strSQL.Append("AND ID_Art_Wirtsvogel=0 AND ID_Fundzustand=0 AND ID_Fundursache=0 AND ID_Fundstatus=0 ")
                    _strSQL.Append("AND ID_BStatus_1=0 AND ID_BStatus_2=0 AND ID_BStatus_3=0 AND ID_BStatus_4=0 AND ID_VerifikationRing=0 AND ID_Vorgang=0 ")
                    _strSQL.Append("AND NVL(Aktenzeichen,' ')=' ' AND NVL(LenFluegel,0)=0 AND NVL(LenTeilfeder,0)=0 AND NVL(Fett,0)=0 AND NVL(Muskel,0)=0 AND NVL(Durchgang,0)=0 AND NVL(Brutnummer,0)=0 ")
                    _strSQL.Append("AND NVL(AnzahlUnberingt,0)=0 AND NVL(Zeitdifferenz,' ')=' ' AND NVL(wwZeitdifferenz,' ')=' ' ")
                    _strSQL.Append("AND NVL(Lebensalter,' ')=' ' AND NVL(WeitereBeobachter,' ')=' ' AND NVL(Formular_ID,' ')=' ' ")
                    ' The Erfassungsname test is only added when that column still exists in
                    ' tblDatenZusatz, so the same code works both with and without it.
                    If _App.NetObjects.Access.ExistField(Me.DataBase.OLEDBConnection, "tblDatenZusatz", "Erfassungsname", Me.DataBase.OLEDBTransaction) Then
                        _strSQL.Append("AND NVL(Erfassungsname,' ')=' ' ")
                    End If
                Case eDBMS.ePostGreSQL
                    _strSQL.Append("Geburt IS NULL AND ID_UnklareMeldung=0 AND ID_Geschlecht=0 AND Flag_Publiziert=0 AND Flag_Benachrichtigt=0 AND Tagesdifferenz=0 ")
                    _strSQL.Append("AND Flugstrecke=0 AND wwTagesdifferenz=0 AND wwFlugstrecke=0 AND ID_Koerperseite=0 AND ID_Verletzung=0 AND ID_AktuellerZustand=0 ")
                    _strSQL.Append("AND ID_Biotop=0 AND GUID_Daten_Copy IS NULL AND GUID_Daten_Original IS NULL AND DatumWiedervorlage IS NULL AND ID_Bearbeitungsstatus=0 ")
                    _strSQL.Append("AND ID_Art_Wirtsvogel=0 AND ID_Fundzustand=0 AND ID_Fundursache=0 AND ID_Fundstatus=0 ")
                    _strSQL.Append("AND ID_BStatus_1=0 AND ID_BStatus_2=0 AND ID_BStatus_3=0 AND ID_BStatus_4=0 AND ID_VerifikationRing=0 AND ID_Vorgang=0 ")
                    _strSQL.Append("AND COALESCE(Aktenzeichen,'')='' AND COALESCE(LenFluegel,0)=0 AND COALESCE(Fett,0)=0 AND COALESCE(Muskel,0)=0 AND COALESCE(Durchgang,0)=0 AND COALESCE(LenTeilfeder,0)=0 AND COALESCE(Brutnummer,0)=0 ")
                    _strSQL.Append("AND COALESCE(AnzahlUnberingt,0)=0 AND COALESCE(Zeitdifferenz,'')='' AND COALESCE(wwZeitdifferenz,'')='' ")
                    _strSQL.Append("AND COALESCE(Lebensalter,'')='' AND COALESCE(WeitereBeobachter,'')='' AND COALESCE(Formular_ID,'')='' ")
                    If _App.NetObjects.Access.ExistField(Me.DataBase.OLEDBConnection, "tblDatenZusatz", "Erfassungsname", Me.DataBase.OLEDBTransaction) Then
                        _strSQL.Append("AND COALESCE(Erfassungsname,'')='' ")
                    End If
                Case eDBMS.eSQLServer
                    _strSQL.Append("Geburt IS NULL AND ID_UnklareMeldung=0 AND ID_Geschlecht=0 AND Flag_Publiziert=0 AND Flag_Benachrichtigt=0 AND Tagesdifferenz=0 ")
                    _strSQL.Append("AND Flugstrecke=0 AND wwTagesdifferenz=0 AND wwFlugstrecke=0 AND ID_Koerperseite=0 AND ID_Verletzung=0 AND ID_AktuellerZustand=0 ")
                    _strSQL.Append("AND ID_Biotop=0 AND GUID_Daten_Copy IS NULL AND GUID_Daten_Original IS NULL AND DatumWiedervorlage IS NULL AND ID_Bearbeitungsstatus=0 ")
                    _strSQL.Append("AND ID_Art_Wirtsvogel=0 AND ID_Fundzustand=0 AND ID_Fundursache=0 AND ID_Fundstatus=0 ")
                    _strSQL.Append("AND ID_BStatus_1=0 AND ID_BStatus_2=0 AND ID_BStatus_3=0 AND ID_BStatus_4=0 AND ID_VerifikationRing=0 AND ID_Vorgang=0 ")
                    _strSQL.Append("AND ISNULL(Aktenzeichen,'')='' AND ISNULL(LenFluegel,0)=0 AND ISNULL(Fett,0)=0 AND ISNULL(Muskel,0)=0 AND ISNULL(Durchgang,0)=0 AND ISNULL(LenTeilfeder,0)=0 AND ISNULL(Brutnummer,0)=0 ")
                    _strSQL.Append("AND ISNULL(AnzahlUnberingt,0)=0 AND ISNULL(Zeitdifferenz,'')='' AND ISNULL(wwZeitdifferenz,'')='' ")
                    _strSQL.Append("AND ISNULL(Lebensalter,'')='' AND ISNULL(WeitereBeobachter,'')='' AND ISNULL(Formular_ID,'')=''")
                    If _App.NetObjects.Access.ExistField(Me.DataBase.OLEDBConnection, "tblDatenZusatz", "Erfassungsname", Me.DataBase.OLEDBTransaction) Then
                        _strSQL.Append("AND ISNULL(Erfassungsname,'')='' ")
                    End If
                Case Else
                    _strSQL.Append("Geburt IS NULL AND ID_UnklareMeldung=0 AND ID_Geschlecht=0 AND Flag_Publiziert=0 AND Flag_Benachrichtigt=0 AND Tagesdifferenz=0 ")
                    _strSQL.Append("AND Flugstrecke=0 AND wwTagesdifferenz=0 AND wwFlugstrecke=0 AND ID_Koerperseite=0 AND ID_Verletzung=0 AND ID_AktuellerZustand=0 ")
                    _strSQL.Append("AND ID_Biotop=0 AND GUID_Daten_Copy IS NULL AND GUID_Daten_Original IS NULL AND DatumWiedervorlage IS NULL AND ID_Bearbeitungsstatus=0 ")
                    _strSQL.Append("AND ID_Art_Wirtsvogel=0 AND ID_Fundzustand=0 AND ID_Fundursache=0 AND ID_Fundstatus=0 ")
                    _strSQL.Append("AND ID_BStatus_1=0 AND ID_BStatus_2=0 AND ID_BStatus_3=0 AND ID_BStatus_4=0 AND ID_VerifikationRing=0 AND ID_Vorgang=0 ")
                    _strSQL.Append("AND (Aktenzeichen='' OR Aktenzeichen IS NULL) AND (LenFluegel=0 OR LenFluegel IS NULL) AND (Fett=0 OR Fett IS NULL) AND (Muskel=0 OR Muskel IS NULL) AND (Durchgang=0 OR Durchgang IS NULL) AND (LenTeilfeder=0 OR LenTeilfeder IS NULL) ")
                    _strSQL.Append("AND (Brutnummer=0 OR Brutnummer IS NULL) AND (AnzahlUnberingt=0 OR AnzahlUnberingt IS NULL) AND (Zeitdifferenz='' OR Zeitdifferenz IS NULL) ")
                    _strSQL.Append("AND (wwZeitdifferenz='' OR wwZeitdifferenz IS NULL) AND (Lebensalter='' OR Lebensalter IS NULL) AND (WeitereBeobachter='' OR WeitereBeobachter IS NULL) AND (Formular_ID='' OR Formular_ID IS NULL) ")
                    If _App.NetObjects.Access.ExistField(Me.DataBase.OLEDBConnection, "tblDatenZusatz", "Erfassungsname", Me.DataBase.OLEDBTransaction) Then
                        _strSQL.Append("AND (Erfassungsname='' OR Erfassungsname IS NULL) ")
                    End If
            End Select

            ' Counts first, so the delete and its footer only run when there are empty rows.
            intUpdateCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblDatenZusatz", _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            If intUpdateCount > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Leere Datensätze werden gelöscht (tblDatenZusatz)")

                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Leere Datensätze werden gelöscht (tblDatenZusatz, " & intUpdateCount & " Datensätze)"
                End If

                ' Deletes the empty rows in batches of 500, using exactly the condition that was
                ' counted.
                _App.NetObjects.Access.DeleteRows(Me.DataBase.OLEDBConnection, "tblDatenZusatz", _strSQL.ToString, 500, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, False, True, False)
            End If


            'Alle leeren Datensätze aus tblFFHBewertung löschen 
            '============================================================================
            _strSQL.Clear()
            ' Builds the emptiness test for tblFFHBewertung. For the numeric value columns the
            ' DBMS-specific branches treat both NULL and -1 as empty.
            Select Case DataBase.DBMS
                Case eDBMS.eOracle
                    ' In the Oracle branch, NVL maps NULL to -1, so Wert_Long holding -1 counts as
                    ' empty just like NULL.
                    _strSQL.Append("NVL(Bewertung,0)=0 AND NVL(Bewertung_Gutachterlich,0)=0 AND NVL(Wert_Long,-1)=-1 AND ")
                    _strSQL.Append("NVL(Wert_Double,-1)=-1 AND NVL(Wert_String,' ')=' ' AND NVL(Gutachterlich_Begruendung,' ')=' ' AND (Wert IS NULL OR Wert='')")
                Case eDBMS.ePostGreSQL
                    _strSQL.Append("COALESCE(Bewertung,0)=0 AND COALESCE(Bewertung_Gutachterlich,0)=0 AND COALESCE(Wert_Long,-1)=-1 AND ")
                    _strSQL.Append("COALESCE(Wert_Double,-1)=-1 AND COALESCE(Wert_String,'')='' AND COALESCE(Gutachterlich_Begruendung,'')='' AND (Wert IS NULL OR Wert='')")
                Case eDBMS.eSQLServer
                    _strSQL.Append("ISNULL(Bewertung,0)=0 AND ISNULL(Bewertung_Gutachterlich,0)=0 AND ISNULL(Wert_Long,-1)=-1 AND ")
                    ' SQL Server casts Wert to varchar(max) before comparing it with ''.
                    _strSQL.Append("ISNULL(Wert_Double,-1)=-1 AND ISNULL(Wert_String,'')='' AND ISNULL(Gutachterlich_Begruendung,'')='' AND ISNULL(CAST(Wert AS varchar(max)),'')=''")
                Case eDBMS.eSQLServer
                    _strSQL.Append("ISNULL(Bewertung,0)=0 AND ISNULL(Bewertung_Gutachterlich,0)=0 AND ISNULL(Wert_Long,-1)=-1 AND ")
                    _strSQL.Append("ISNULL(Wert_Double,-1)=-1 AND ISNULL(Wert_String,'')='' AND ISNULL(Gutachterlich_Begruendung,'')='' AND ISNULL(Wert,'')=''")
                ' The generic branch treats Wert_Long and Wert_Double as empty only when NULL; a
                ' stored -1 keeps the row.
                Case Else
                    _strSQL.Append("(Bewertung=0 OR Bewertung IS NULL) AND (Bewertung_Gutachterlich=0 OR Bewertung_Gutachterlich IS NULL) AND (Wert_Long IS NULL) AND ")
                    _strSQL.Append("(Wert_Double IS NULL) AND (Wert_String='' OR Wert_String IS NULL) AND (Gutachterlich_Begruendung='' OR Gutachterlich_Begruendung IS NULL) AND (Wert='' OR Wert IS NULL)")
            End Select
            ' Rows are only deleted when the count finds any, again in batches of 500.
            intUpdateCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblFFHBewertung", _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            If intUpdateCount > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Leere Datensätze werden gelöscht (tblFFHBewertung)")

                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Leere Datensätze werden gelöscht (tblFFHBewertung, " & intUpdateCount & " Datensätze)"
                End If

                ' The delete uses the same condition that was counted.
                _App.NetObjects.Access.DeleteRows(Me.DataBase.OLEDBConnection, "tblFFHBewertung", _strSQL.ToString, 500, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, False, True, False)
            End If


            'Alle leeren Datensätze aus tblFFHLRTBewertung löschen 
            '============================================================================
            _strSQL.Clear()
            ' Same emptiness test for tblFFHLRTBewertung, plus the rule that a row still
            ' referenced from tblFFHLRTBewertungArten is kept. PostgreSQL has no branch and uses
            ' the generic form.
            Select Case DataBase.DBMS
                Case eDBMS.eOracle
                    _strSQL.Append("NVL(Bewertung,0)=0 AND NVL(Bewertung_Gutachterlich,0)=0 AND NVL(Wert_Long,-1)=-1 AND ")
                    ' The NOT IN subquery protects assessments that still have species rows
                    ' attached.
                    _strSQL.Append("NVL(Wert_Double,-1)=-1 AND NVL(Wert_String,' ')=' ' AND NVL(Gutachterlich_Begruendung,' ')=' ' AND (Wert IS NULL OR Wert='') AND NOT GUID_Bewertung IN (SELECT GUID_Bewertung FROM tblFFHLRTBewertungArten)")
                Case eDBMS.eSQLServer
                    _strSQL.Append("ISNULL(Bewertung,0)=0 AND ISNULL(Bewertung_Gutachterlich,0)=0 AND ISNULL(Wert_Long,-1)=-1 AND ")
                    _strSQL.Append("ISNULL(Wert_Double,-1)=-1 AND ISNULL(Wert_String,'')='' AND ISNULL(Gutachterlich_Begruendung,'')='' AND ISNULL(CAST(Wert AS varchar(max)),'')='' AND NOT GUID_Bewertung IN (SELECT GUID_Bewertung FROM tblFFHLRTBewertungArten)")
                Case eDBMS.eSQLServer
                    _strSQL.Append("ISNULL(Bewertung,0)=0 AND ISNULL(Bewertung_Gutachterlich,0)=0 AND ISNULL(Wert_Long,-1)=-1 AND ")
                    _strSQL.Append("ISNULL(Wert_Double,-1)=-1 AND ISNULL(Wert_String,'')='' AND ISNULL(Gutachterlich_Begruendung,'')='' AND ISNULL(Wert,'')='' AND NOT GUID_Bewertung IN (SELECT GUID_Bewertung FROM tblFFHLRTBewertungArten)")
                Case Else
                    _strSQL.Append("(Bewertung=0 OR Bewertung IS NULL) AND (Bewertung_Gutachterlich=0 OR Bewertung_Gutachterlich IS NULL) AND (Wert_Long IS NULL) AND ")
                    _strSQL.Append("(Wert_Double IS NULL) AND (Wert_String='' OR Wert_String IS NULL) AND (Gutachterlich_Begruendung='' OR Gutachterlich_Begruendung IS NULL) AND (Wert='' OR Wert IS NULL) AND NOT GUID_Bewertung IN (SELECT GUID_Bewertung FROM tblFFHLRTBewertungArten)")
            End Select
            ' Counted first; the delete below uses the same condition in batches of 500.
            intUpdateCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblFFHLRTBewertung", _strSQL.ToString, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
            If intUpdateCount > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Leere Datensätze werden gelöscht (tblFFHLRTBewertung)")

                If Not Me.Progress Is Nothing Then
                    Me.Progress.IsShowFooterText = True
                    Me.Progress.FooterText = "Leere Datensätze werden gelöscht (tblFFHLRTBewertung, " & intUpdateCount & " Datensätze)"
                End If

                _App.NetObjects.Access.DeleteRows(Me.DataBase.OLEDBConnection, "tblFFHLRTBewertung", _strSQL.ToString, 500, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, False, True, False)
            End If

            ' Makes each duplicated Aktenzeichen unique by adding a running number in brackets.
            If intAktenzeichenDoppelt > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Aktenzeichen")
                lngMaxValue = 0

                'Kontrolliere alle doppelten Aktenzeichen
                Select Case DataBase.DBMS
                    Case eDBMS.eOracle
                        ' Reads each duplicate value with its count, using the same Oracle and
                        ' non-Oracle filters as the earlier count.
                        rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT A.Aktenzeichen, A.Anzahl FROM (SELECT MIN(Aktenzeichen) AS Aktenzeichen, COUNT(Aktenzeichen) AS Anzahl FROM tblDatenZusatz WHERE NOT Aktenzeichen IS NULL GROUP BY Aktenzeichen) A WHERE A.Anzahl > 1",
                                            DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                    Case Else
                        rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT A.Aktenzeichen, A.Anzahl FROM (SELECT MIN(Aktenzeichen) AS Aktenzeichen, COUNT(Aktenzeichen) AS Anzahl FROM tblDatenZusatz WHERE Aktenzeichen <> '' GROUP BY Aktenzeichen) A WHERE A.Anzahl > 1",
                                            DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                End Select
                If Not rsData Is Nothing Then
                    For Each rData As DataRow In rsData.Tables(0).Rows
                        lngMaxValue += 1
                        If Not Me.Progress Is Nothing Then
                            Me.Progress.IsShowFooterText = True
                            ' The footer's total is the count of duplicate values taken before any
                            ' changes were made.
                            Me.Progress.FooterText = "Aktenzeichen werden aktualisiert: " & lngMaxValue & " von " & intAktenzeichenDoppelt
                        End If
                        Call PerfomProgressStep()

                        ' strAktenzeichen is the shared value; intAktenzeichenCount restarts at 0
                        ' for each value.
                        strAktenzeichen = clsGlobalFunctions.NZ(rData("Aktenzeichen"), "")
                        intAktenzeichenCount = 0

                        Select Case DataBase.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                ' Rows are ordered by tblDaten.Datum, so the earliest record gets
                                ' (1).
                                rsData2 = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT tblDatenZusatz.GUID_Daten AS GUID_Daten FROM tblDatenZusatz INNER JOIN tblDaten ON tblDatenZusatz.GUID_Daten = tblDaten.GUID_Daten WHERE UPPER(Aktenzeichen)=UPPER('" & strAktenzeichen.Replace("'", "''") & "') ORDER BY Datum",
                                                    DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                            Case Else
                                rsData2 = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT tblDatenZusatz.GUID_Daten AS GUID_Daten FROM tblDatenZusatz INNER JOIN tblDaten ON tblDatenZusatz.GUID_Daten = tblDaten.GUID_Daten WHERE Aktenzeichen='" & strAktenzeichen.Replace("'", "''") & "' ORDER BY Datum",
                                                    DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                        End Select

                        ' Every record with the value is renamed, including the first one. For
                        ' example, three records with "AB" become "AB (1)", "AB (2)" and "AB (3)".
                        For Each rData2 As DataRow In rsData2.Tables(0).Rows
                            intAktenzeichenCount += 1

                            ' Quotes in the value are doubled inside the literal, and each row is
                            ' addressed by its own GUID.
                            strValue = "UPDATE tblDatenZusatz SET Aktenzeichen='" & strAktenzeichen.Replace("'", "''") & " (" & intAktenzeichenCount & ")' WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(rData2("GUID_Daten"), "").ToString, Me.DataBase.OLEDBConnection, ",", True)

                            _LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Aktenzeichen (" & strValue & ")"
                            _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strValue, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
                        Next
                    Next
                End If
            End If

            'Alle Artenkorrekturen löschen, da wir kein Mapping mehr machen wollen
            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblDaten",
                                          "ID_Art_Negativnachweis", "0",
                                          "ID_Art_Negativnachweis > 0 AND NOT ID_Art IN (10000001,10000002,10000003,10000004,10000005,10000006,10000007)",
                                          5000, Me.DataBase.CommandTimeOut,
                                          Me.DataBase.OLEDBTransaction, Nothing, True)

            ' This and the update before it reset ID_Art_Negativnachweis and ID_Art_NichtKartiert
            ' to 0 in batches of 5000 wherever ID_Art is not one of the seven listed IDs for that
            ' column.
            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblDaten",
                                          "ID_Art_NichtKartiert", "0",
                                          "ID_Art_NichtKartiert > 0 AND NOT ID_Art IN (10000011,10000012,10000013,10000014,10000015,10000016,10000017)",
                                          5000, Me.DataBase.CommandTimeOut,
                                          Me.DataBase.OLEDBTransaction, Nothing, True)

            'Löschen aller nicht verwendeten Medien
            strValue = "SELECT GUID_File AS GUID_File,GUID_Parent AS GUID_Parent FROM tblFiles WHERE NOT GUID_Parent=" & clsGlobalFunctions.FormatGUID("{8CC817F8-04CA-43E7-8D85-66A4ECD041FE}", Me.DataBase.OLEDBConnection, ",", True)
            ' Every file whose GUID_Parent is not the fixed GUID is handled here. After its update
            ' it matches this selection no longer, so the next run does not process it again.
            rsData = _App.NetObjects.Access.GetDataSet(Me.DataBase.OLEDBConnection, strValue, Me.DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
            If Not rsData Is Nothing Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere tblFilesMapping")
                ' One progress step per file, matching lngRemovedFiles in the total.
                For Each rData As DataRow In rsData.Tables(0).Rows
                    'Anhang in Mapping kopieren
                    strValue = "INSERT INTO tblFilesMapping (GUID_FileMapping, GUID_Parent, GUID_File) VALUES (" & clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, Me.DataBase.OLEDBConnection, ",", True) & "," &
                               clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(rData("GUID_Parent").ToString, ""), Me.DataBase.OLEDBConnection) & "," & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(rData("GUID_File").ToString, ""), Me.DataBase.OLEDBConnection) & ")"
                    ' The old parent link is first kept as a new tblFilesMapping row with a
                    ' freshly generated GUID.
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strValue, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)

                    'Vorhandenes Medium löschen
                    strValue = "UPDATE tblFiles Set GUID_Parent=" & clsGlobalFunctions.FormatGUID("{8CC817F8-04CA-43E7-8D85-66A4ECD041FE}", Me.DataBase.OLEDBConnection, ",", True) & ",Date_Changed=" & strNow & " WHERE GUID_File=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(rData("GUID_File").ToString, ""), Me.DataBase.OLEDBConnection)
                    ' Then the file's own parent is set to the fixed GUID and Date_Changed to
                    ' strNow. Running the mapping insert first keeps the original parent from
                    ' being lost.
                    _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strValue, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                    Call PerfomProgressStep()
                Next
            End If


            'Monitoring-Daten: Wert aktualisieren
            '============================================================================
            If lngMonitoringCount > 0 Then
                RaiseEvent LogAction("DoWork_StandardSQL: Aktualisiere Monitoring-Daten")
                lngMaxValue = 0

                'Kontrolliere alle Monitoring-Daten
                Select Case DataBase.DBMS
                    ' Reads each type-4 monitoring value that has text but no Wert_Long yet, using
                    ' the same per-DBMS filters as the earlier count.
                    Case eDBMS.eOracle
                        rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_MonitoringDaten AS GUID_MonitoringDaten, Wert AS Wert FROM tblMonitoringDaten INNER JOIN tblMonitoringParameter ON tblMonitoringDaten.ID_Parameter = tblMonitoringParameter.ID_Parameter WHERE ID_Datentyp=4 AND Wert <> '' AND (Wert_Long IS NULL OR Wert_Long=0)",
                                            DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                    Case Else
                        rsData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_MonitoringDaten AS GUID_MonitoringDaten, Wert AS Wert FROM tblMonitoringDaten INNER JOIN tblMonitoringParameter ON tblMonitoringDaten.ID_Parameter = tblMonitoringParameter.ID_Parameter WHERE ID_Datentyp=4 AND NOT Wert IS NULL AND Wert <> '' AND (Wert_Long IS NULL OR Wert_Long=0)",
                                            DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, False, 0)
                End Select
                ' The footer total is the count made at the start, not the number of rows read
                ' here.
                If Not rsData Is Nothing Then
                    For Each rData As DataRow In rsData.Tables(0).Rows
                        lngMaxValue += 1
                        If Not Me.Progress Is Nothing Then
                            Me.Progress.IsShowFooterText = True
                            Me.Progress.FooterText = "Monitoring-Daten werden aktualisiert: " & lngMaxValue & " von " & lngMonitoringCount
                        End If
                        Call PerfomProgressStep()

                        ' strID holds the raw text; rows whose text is only spaces are skipped.
                        strID = clsGlobalFunctions.NZ(rData("Wert"), "")
                        If strID.Trim <> "" Then
                            ' NumberFromString extracts the numeric part of the text, and
                            ' lngID_Quelle receives the result.
                            lngID_Quelle = clsGlobalFunctions.NumberFromString(strID)

                            'Dataset updaten
                            strValue = "UPDATE tblMonitoringDaten SET Wert_Long=" & clsGlobalFunctions.FormatValue(lngID_Quelle, False, True, , Me.DataBase.DBMS) & " WHERE GUID_MonitoringDaten=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(rData("GUID_MonitoringDaten"), "").ToString, Me.DataBase.OLEDBConnection, ",", True)
                            _LastDebugInfo = "DoWork_StandardSQL: Aktualisiere Monitoring-Daten (" & strValue & ")"
                            _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strValue, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, False)
                        End If
                    Next
                End If
            End If


            'Artcombo und Caches aktualisieren
            '============================================================================
            _App.NetObjects.ComboBoxDatasets.RefreshArten(clsEnums.eKategorie.Alle)
            ' The species combo is rebuilt for all categories and the cached species data is
            ' cleared, because names and IDs in tblArten may have changed above.
            _App.NetObjects.ArtData.ClearData()

            'Beim Update der Referenzdatenbank ziehen wir einige Combos komplett neu
            If AfterReferenzUpdate Then
                ' Only after a reference update are the geographic units, global and user detail
                ' fields, and count fields combos reloaded.
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.GeographischeEinheiten)
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal)
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenAnzahlFields)
            End If

            'Standard-Datenpflege fertiggestellt
            '============================================================================
            If Not Me.Progress Is Nothing Then
                ' The bar is set to its maximum directly, because the steps counted during the run
                ' need not add up exactly to the total.
                Me.Progress.Value = Me.Progress.MaxValue
                Me.Progress.IsShowFooterText = False
            End If

            RaiseEvent LogAction("DoWork_StandardSQL: Fertiggestellt")
            Return True
        Catch ex As Exception
            ' Any failure is rethrown as a new exception, with the original as InnerException.
            ' _LastDebugInfo still names the step that was running.
            Throw New Exception("DoWork_StandardSQL war nicht erfolgreich.", ex)
        Finally
            ' GC.Collect runs on every exit, whether the run succeeded or failed.
            GC.Collect()
            ' Only the DataSet currently referenced by rsData is disposed here; earlier DataSets
            ' assigned to it were replaced without Dispose.
            If Not rsData Is Nothing Then rsData.Dispose()
            rsData = Nothing
        End Try
    End Function

End Class
