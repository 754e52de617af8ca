' Filters the observation list and runs a small SQL console inside the list control. Filter bar
' events pass the user's WHERE text through the same steps: reject empty input, block update
' statements for users without the SQL update right, then optionally run the automatic syntax
' correction. ApplyFilter_FilterBar then hands the text to SetFilter, which applies it to
' Beobachtungen, saves the uncorrected text in the registry, and either refreshes the list or
' explains the error. The check button only validates the text. Console commands replace the
' grid's data source with an ad-hoc table, set _IsSQLQuery and the export names, and raise
' ListLoaded.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Modules
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Dateiverwaltung
Imports NORNERIO.Standard.Extensions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraLayout.Customization
Imports NetTopologySuite.Geometries
Imports Samples = Microsoft.Samples

Namespace DevEx

    Partial Public Class Beobachtungen_List

        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region " Variablen"

        'ContextMenü

#End Region

#Region " Gridevents "

        ''' <summary>
        ''' Sets the row header symbol and tooltip from the row's values. A non-empty
        ''' Änderungsschutz value wins: it sets the book icon and tooltip and leaves at once, so the
        ''' owner tooltip below is never applied to that row. NZ turns a null cell into an empty
        ''' string, and Trim makes whitespace-only values count as unset.
        ''' </summary>
        Private Sub GridGroupingControl_ZeilenkopfSymbol(e As NORNERIO.Standard.Controls.DevEx.ZeilenkopfSymbolEventArgs) Handles GridGroupingControl.ZeilenkopfSymbol

            If GridGroupingControl.Column_Contains("Änderungsschutz") Then
                Dim Änderungsschutz As String = clsGlobalFunctions.NZ(e.Wert(GridGroupingControl.Column_DataBaseFieldName("Änderungsschutz")), "").ToString.Trim
                If Änderungsschutz <> "" Then
                    e.Bild = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Gebundenes_Buch)
                    e.Kurzinfo = "Änderungsschutz: " & Änderungsschutz
                    Exit Sub
                End If
            End If

            ' Both columns must be present, because each cell is read through its database field
            ' name. A null owner becomes 0 through NZ and gets no tooltip. For example, ID_Owner
            ' 1511 always gets the fixed directory text even if Offizielles Element is filled,
            ' while ID_Owner 7 with element "X" gets "Offizielles Element: X". This branch sets
            ' only the tooltip, never an image.
            If GridGroupingControl.Column_Contains("Offizielles Element") AndAlso GridGroupingControl.Column_Contains("ID_Owner") Then
                Select Case CInt(clsGlobalFunctions.NZ(e.Wert(GridGroupingControl.Column_DataBaseFieldName("ID_Owner")), 0))
                    Case 1511
                        e.Kurzinfo = "Beobachter aus öffentlichem Verzeichnis"
                    Case 0
                        'nix tun
                    Case Else
                        Dim OffizielleElement As String = clsGlobalFunctions.NZ(e.Wert(GridGroupingControl.Column_DataBaseFieldName("Offizielles Element")), "").ToString.Trim
                        If OffizielleElement <> "" Then
                            e.Kurzinfo = "Offizielles Element: " & OffizielleElement
                        End If
                End Select
            End If

        End Sub

#Region "ContextMenu-Events SQL-List"

#End Region

#End Region

#Region " Filter "

        'SkeletonApp: Filter
        'Liste wieder in den Ursprungszustand (Listeninhalt) versetzen.
        'Filterung aufheben - Übersicht nicht refreshen (Neue Liste laden)
        Public Sub ResetFilter()
            ' Clears the filter with mode 0 and empty text, resets the list object, then reloads.
            ' The call RefreshList(False) is the same one that SetFilter uses after a successful
            ' filter.
            Beobachtungen.SetFilter(0, "")
            Beobachtungen.Reset()
            RefreshList(False)
        End Sub

        ''' <summary>
        ''' sFilterOriginal keeps the text exactly as typed, before trimming and correction, so
        ''' SetFilter can store that version for later recall. Input that is blank or only "WHERE"
        ''' (after trimming) shows a hint and runs no query.
        ''' </summary>
        Public Sub ApplyFilter_FilterBar(sFilterText As String) Handles _FilterBar.ApplyFilterClicked

            Dim sFilterOriginal As String = sFilterText
            Dim unterabfrage = False
            Dim syntaxkorrektur = False
            Dim InfoMeldung = ""
            Dim TaskMeldung = ""

            'Syntax unbedingt prüfen
            'Es kann Code eingeschleust werden!

            If sFilterText.Trim = "" Or sFilterText.Trim = "WHERE" Then
                'Meldung ausgeben, wenn nicht gefiltert wurde.
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Filterkriterien angegeben", "Bitte geben Sie die Kriterien an, nach denen gefiltert werden soll.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The update check sees the untrimmed text. Users without the SQLUpdate right are
            ' stopped before any correction or query happens.
            Dim IsUpdateSQL = _App.NetObjects.Access.IsUpdateSQL(sFilterText)
            If IsUpdateSQL Then
                '09.07.2025
                'Rollen- und Rechteverwaltung
                Dim Update As Boolean = _App.User.SQLUpdate
                If Not Update Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            sFilterText = sFilterText.Trim

            ' The subquery test needs the exact uppercase sequence "(SELECT " followed by a space,
            ' so "( SELECT" or "(SELECT" followed by a line break is not flagged. The flag only
            ' matters when correction is on.
            If Optionen.AppSettings.SQLStatement_Synatxkorrektur Then
                If sFilterText.ToUpper.Contains("(SELECT ") Then
                    '17.09.2024
                    'Meldung an den User, dass die korrektur bei einer unterabfrage zu Fehlern führen kann
                    unterabfrage = True
                End If

                ' The corrected text then goes to SetFilter in mode Unbekannt. Under the same
                ' setting and mode, SetFilter runs UpdateWhereClauseSyntax on it again, so the
                ' text passes through the correction twice.
                sFilterText = Beobachtungen.UpdateWhereClauseSyntax(sFilterText)
                syntaxkorrektur = True
            End If

            ' The Boolean result is ignored here, so the subquery notice below appears whether the
            ' query succeeded or not.
            SetFilter(clsBeobachtungenList.eFilterModus.Unbekannt, sFilterText, "", sFilterOriginal)

            '17.09.2024
            'Das infofenster wird angezeigt, wenn das die variable gesetzt wurde, die syntaxkorrektur aktiv ist und in der suchabfrage eine unterabfrage vorhanden ist
            If unterabfrage = True AndAlso syntaxkorrektur = True Then
                ' The session flag is set right after the dialog is shown, so the subquery notice
                ' appears at most once while the flag stays set. The check action below has no
                ' such flag and warns every time.
                If Not _App.Tags.BeobachtungenList_ShowInfo_SubQuery Then
                    InfoMeldung = "Sie haben in Ihrer Abfrage eine Unterabfrage verwendet. Gleichzeitig ist die automatische Syntaxkorrektur aktiv. Dies kann zu Fehlern im Abfrageergebnis führen." + vbNewLine + vbNewLine +
                        "Bitte prüfen Sie Ihr Ergebnis auf Plausibilität. Deaktivieren Sie gegebenenfalls die automatische Syntaxkorrektur und führen Sie die Abfrage erneut aus." + vbNewLine + vbNewLine +
                        "Hinweis: Diese Meldung wird nur einmal pro Sitzung angezeigt."

                    TaskMeldung = "Bei der automatischen Syntaxkorrektur werden Feldzuordnungen ohne Tabellenangabe (z. B. GUID_Ort anstatt tblGeometrie.GUID_Ort) gegebenenfalls einer falschen Tabelle zugeordnet. Dadurch wird das Abfrageergebnis unter Umständen verfälscht."
                    _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, "Unterabfrage mit Syntaxkorrektur", Samples.TaskDialogIcon.Warning, InfoMeldung, Samples.TaskDialogCommonButtons.OK, TaskMeldung, 250, "", Samples.TaskDialogIcon.Information)
                    Application.Tags.BeobachtungenList_ShowInfo_SubQuery = True
                End If
            End If

        End Sub

        ''' <summary>
        ''' Returns True only when Beobachtungen.SetFilter returns an empty message. It returns
        ''' False when a message comes back or an exception is caught. Only mode Unbekannt persists
        ''' the filter text. The after-success action depends on the mode.
        ''' </summary>
        Public Overloads Function SetFilter(FilterModus As clsBeobachtungenList.eFilterModus, FilterText As String, Optional FilterOrderClause As String = "", Optional FilterTextOriginal As String = "", Optional NoMessage As Boolean = False) As Boolean

            Dim SQLWhereClauseCustom As String = FilterText
            Dim wResult As String = ""

            Dim strFehlerZusatz As String = ""

            Try

                ' The wait cursor and the "QueryList" busy state are undone in Finally, so they
                ' are reset on every Return and on exceptions. DoEvents lets the cursor change
                ' paint before the blocking query runs.
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor

                _App.BusyStart("QueryList")
                System.Windows.Forms.Application.DoEvents()

                'Syntaxkorrektur durchführen. Ggf. fehlerhafte Syntax korrigieren.
                If Optionen.AppSettings.SQLStatement_Synatxkorrektur And FilterModus = clsBeobachtungenList.eFilterModus.Unbekannt Then
                    ' The correction only applies to free user text (mode Unbekannt).
                    ' Mode-specific filters go through unchanged.
                    SQLWhereClauseCustom = Beobachtungen.UpdateWhereClauseSyntax(FilterText)
                End If

                ' The ORDER BY test needs spaces on both sides, so text that starts with "ORDER
                ' BY" or has a line break before it only triggers this when FilterOrderClause is
                ' also non-empty. The grid's own sorting is cleared first so the query order
                ' shows.
                If FilterOrderClause <> "" OrElse FilterText.ToUpper.Contains(" ORDER BY ") Then

                    'Dieser Clause wird das Grid so verändern (Spaltenbreite, Sortierung). Das ist ärgerlich!
                    'Ausblenden wir die Spalten später gleich wieder.
                    GridGroupingControl.SortierungAufheben()

                End If

                ' An empty wResult means success. strFehlerZusatz is read afterwards as extra
                ' error detail for the error dialog and the clipboard.
                wResult = Beobachtungen.SetFilter(FilterModus, SQLWhereClauseCustom, True, FilterOrderClause, strFehlerZusatz)

                ' The registry gets the caller's original text when one is given, otherwise
                ' FilterText itself. In both cases this happens only for mode Unbekannt, and it
                ' happens before the result is checked, so failing filters are stored too.
                If FilterTextOriginal <> "" Then 'Nicht Syntaxkorrigierten SQL-Code in Registry sichern
                    If FilterModus = clsBeobachtungenList.eFilterModus.Unbekannt Then
                        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText", FilterTextOriginal)
                    End If
                Else '29.05.2025 'Syntaxkorrektur aus, also original Filterbedinung speichern für Wiederaufruf
                    If FilterModus = clsBeobachtungenList.eFilterModus.Unbekannt Then
                        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText", FilterText)
                    End If
                End If

                '13.11.2024
                'Einzelfall-Fehlerquelle Oracle-DBMS ausfindig machen
                Select Case _App.Database.DBMS
                    Case eDBMS.eUnbekannt
                    Case eDBMS.ePostGreSQL
                    Case eDBMS.eOracle
                        ' Only Oracle messages are translated. Every other DBMS keeps the message
                        ' as Beobachtungen.SetFilter returned it.
                        wResult = _App.NetObjects.Access.TranslateOracleError(wResult)
                    Case eDBMS.eUnbekannt
                    Case Else
                End Select

                ' After success, InitNeueBeobachtung does nothing further. AddNeueBeobachtung
                ' raises DBFFileLoaded instead of refreshing. Every other mode reloads the list.
                If wResult = "" Then
                    Select Case FilterModus
                        Case clsBeobachtungenList.eFilterModus.Methode_InitNeueBeobachtung
                        Case clsBeobachtungenList.eFilterModus.Methode_AddNeueBeobachtung
                            RaiseEvent DBFFileLoaded()
                        Case Else
                            'Liste refreshen.
                            RefreshList(False)
                    End Select

                    Return True
                Else
                    'z.B. kein Ergebnis gefunden.

                    If wResult.Contains("keine Treffer") Then
                        ' NoMessage suppresses only the no-hits dialog. The ambiguous-column and
                        ' general error dialogs below still appear.
                        If NoMessage = False Then
                            _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, "SQL-Abfrage ohne Ergebnis", Samples.TaskDialogIcon.Information, wResult)
                        End If

                    ElseIf wResult.Contains("Mehrdeutiger Spaltenname") And _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = False Then
                        'Wenn wegen der Syntaxkorrektur eine fehlerhafte Syntax erzeugt wurde.
                        Dim Result As DialogResult = _App.ShowTaskDialog(Application.System.MainWindow, "Mehrdeutiger Spaltenname",
                                                                  "Möchten Sie die Syntaxkorrektur aktivieren?",
                                                                  Samples.TaskDialogIcon.Warning,
                                                                  wResult & vbNewLine & vbNewLine &
                                                                  "Die in der SQL-Syntax angegebenen Spaltenbezeichnungen sind nicht eindeutig. Durch die automatische Syntaxkorrektur kann dieser Fehler möglicherweise behoben werden." & vbNewLine & vbNewLine &
                                                                  "Möchten Sie die automatische Syntaxkorrektur einschalten?",
                                                                  Samples.TaskDialogCommonButtons.Yes Or Samples.TaskDialogCommonButtons.No, "", 280, "", Samples.TaskDialogIcon.Information)

                        ' This offer is made only while correction is off. Yes switches it on,
                        ' stores the settings and redraws the control, but the query is not
                        ' repeated; the user has to run it again.
                        If Result = DialogResult.Yes Then
                            _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = True
                            _App.Optionen.AppSettings.Store()
                            RefreshDesign()
                            _App.ShowTaskDialog(Application.System.MainWindow, "MultiBaseCS", "Syntaxkorrektur eingeschaltet", Samples.TaskDialogIcon.Information, "Führen Sie nun die Abfrage erneut durch!")
                        End If

                    Else
                        ' The detail is shown after two blank lines in the dialog footer. The
                        ' trimmed text is also put on the clipboard.
                        If strFehlerZusatz <> "" Then
                            strFehlerZusatz = vbNewLine & vbNewLine & strFehlerZusatz.Trim
                            Clipboard.SetText(strFehlerZusatz.Trim)
                        End If

                        _App.ShowTaskDialog(Application.System.MainWindow, "MultiBaseCS", "SQL-Abfrage ohne Ergebnis", Samples.TaskDialogIcon.Warning, "Ursache: " & vbNewLine & wResult, Samples.TaskDialogCommonButtons.OK,
                                            "Ändern Sie Ihre Abfrage-Parameter so, dass die Abfrage fehlerfrei ausgeführt werden kann." & strFehlerZusatz, 220)

                    End If

                    Return False 'bei fehlerhafter Abfarge.
                End If

            Catch ex As Exception
                ' Any exception from the query or the dialogs ends in this message box and a False
                ' result.
                clsTaskDialog.ZeigeMeldung(Nothing, "Abfrage fehlgeschlagen", ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False 'bei Fehlern

            Finally
                ' Runs on every exit path and undoes the wait state set at the start.
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                _App.BusyEnd("QueryList")
                System.Windows.Forms.Application.DoEvents()

            End Try

        End Function

#Region "FilterBar"

        'SkeletonApp: Filter
        ''' <summary>
        ''' Verstecktes WHERE ausführen.
        ''' </summary>
        Private Sub FilterBar_CheckFilterClicked(FilterText As String) Handles _FilterBar.CheckFilterClicked

            ' Validates the WHERE text without applying it: no list refresh and no registry write.
            ' Unlike ApplyFilter_FilterBar, blank or bare "WHERE" input leaves silently. The
            ' permission, trim and correction steps match that method.
            Dim sResult As String

            Dim unterabfrage = False
            Dim syntaxkorrektur = False
            Dim InfoMeldung = ""
            Dim TaskMeldung = ""
            Dim TaskMeldung2 = ""

            If FilterText.Trim = "" OrElse FilterText.Trim = "WHERE" Then Exit Sub

            Dim IsUpdateSQL = _App.NetObjects.Access.IsUpdateSQL(FilterText)
            If IsUpdateSQL Then
                '09.07.2025
                'Rollen- und Rechteverwaltung
                Dim Update As Boolean = _App.User.SQLUpdate
                If Not Update Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            FilterText = FilterText.Trim

            If Optionen.AppSettings.SQLStatement_Synatxkorrektur Then
                If FilterText.ToUpper.Contains("(SELECT ") Then
                    '17.09.2024
                    'Meldung an den User, dass die korrektur bei einer unterabfrage zu Fehlern führen kann
                    unterabfrage = True
                End If

                FilterText = Beobachtungen.UpdateWhereClauseSyntax(FilterText)
                syntaxkorrektur = True
            End If

            ' The check uses the list's current FilterModus. An empty result means the text is
            ' valid.
            sResult = Beobachtungen.CheckWhereClause(FilterText, Beobachtungen.FilterModus)

            If sResult = "" Then
                'Wenn bei unterabfrage zusätzlich die syntaxkorrektur aktive ist, wird das warnfenster angezeigt
                If unterabfrage AndAlso syntaxkorrektur Then
                    ' With a subquery and correction both active, this warning replaces the
                    ' success message even though the check passed.
                    TaskMeldung2 = "Unterabfrage mit Syntaxkorrektur."
                    InfoMeldung = "Sie haben in Ihrer Abfrage eine Unterabfrage verwendet. Gleichzeitig ist die automatische Syntaxkorrektur aktiv. Dies kann zu Fehlern im Abfrageergebnis führen." + vbNewLine + vbNewLine +
                    "Bitte prüfen Sie Ihr Ergebnis auf Plausibilität. Deaktivieren Sie gegebenenfalls die automatische Syntaxkorrektur und führen Sie die Abfrage erneut aus."

                    TaskMeldung = "Bei der automatischen Syntaxkorrektur werden Feldzuordnungen ohne Tabellenangabe (z. B. GUID_Ort anstatt tblGeometrie.GUID_Ort) gegebenenfalls einer falschen Tabelle zugeordnet. Dadurch wird das Abfrageergebnis unter Umständen verfälscht."
                    _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, TaskMeldung2, Samples.TaskDialogIcon.Warning, InfoMeldung, Samples.TaskDialogCommonButtons.OK, TaskMeldung, 250, "", Samples.TaskDialogIcon.Information)

                    Exit Sub
                Else
                    TaskMeldung2 = "Syntax in Ordnung."
                    InfoMeldung = "Die angegebene Syntax konnte erfolgreich ausgeführt werden."
                    TaskMeldung = ""
                    _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, TaskMeldung2, Samples.TaskDialogIcon.Information, InfoMeldung, Samples.TaskDialogCommonButtons.OK, TaskMeldung, 200, "", Samples.TaskDialogIcon.Information)
                    Exit Sub
                End If
            End If

            ' Reached only when CheckWhereClause returned a message, which is appended to the
            ' dialog text.
            _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, "Syntax fehlerhaft!", Samples.TaskDialogIcon.Warning,
                                "Die angegebene Syntax konnte nicht erfolgreich ausgeführt werden." & vbNewLine & vbNewLine & sResult, Samples.TaskDialogCommonButtons.OK,
                                "Ändern Sie Ihre Abfrage so, dass diese fehlerfrei ausgeführt werden kann.", 220, "", Samples.TaskDialogIcon.Information)

        End Sub

        ''' <summary>
        ''' Console commands, run only for user group 4 or higher. Matching is done on the trimmed,
        ''' lowercased command, and the literal cases are lowercased too, so case does not matter.
        ''' Unknown commands are ignored without a message.
        ''' </summary>
        Private Sub FilterBar_ExecuteCommand(Command As String) Handles _FilterBar.ExecuteCommand

            'Programmierer
            If _App.User.UserGroup < 4 Then Return

            Select Case Command.Trim.ToLower
                Case "?", "help"
                    'Hilfe anzeigen
                    Dim sMessage As New StringBuilder
                    sMessage.Append("ShowTables" & vbTab & vbTab & "Tabellenstruktur anzeigen" & vbNewLine)
                    sMessage.Append("ShowTable(<TabellenName>)" & vbTab & "Feldstruktur der Tabelle anzeigen" & vbNewLine)
                    sMessage.Append("ShowData(<TabellenName>)" & vbTab & "Daten der Tabelle anzeigen" & vbNewLine)
                    clsTaskDialog.ZeigeMeldung(Nothing, "Befehle der SQL-Konsole", sMessage.ToString(), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                Case "ShowTables".ToLower
                    'Tabellenstruktur anzeigen (Datenbank)
                    ShowTables()

                ' Passes the fixed command name to handlers of RunUserCode.
                Case "RunSubCreateBeobachtungen2019".ToLower
                    RaiseEvent RunUserCode("RunSubCreateBeobachtungen2019")

                Case Else
                    ' Extracts the table name from the text after the first "(" and strips every
                    ' parenthesis. For example, "ShowTable(tblX)" gives "tblX)" and then "tblX". A
                    ' missing closing parenthesis still works.
                    If Command.ToLower.Trim.StartsWith("showtable(") Then
                        Dim intStart = Command.Trim.IndexOf("(")
                        Dim TableName = Command.Trim.Substring(intStart + 1)
                        TableName = TableName.Replace("(", "")
                        TableName = TableName.Replace(")", "")
                        'Tabellenfelder anzeigen
                        ShowTableFields(TableName)
                        Exit Sub
                    End If

                    If Command.ToLower.Trim.StartsWith("showdata(") Then
                        Dim intStart = Command.Trim.IndexOf("(")
                        Dim TableName = Command.Trim.Substring(intStart + 1)
                        TableName = TableName.Replace("(", "")
                        TableName = TableName.Replace(")", "")
                        'Tabellendaten anzeigen
                        ShowTableData(TableName)
                        Exit Sub
                    End If

            End Select

        End Sub

        ''' <summary>
        ''' Lists the database tables in the grid. ShowTableData and ShowTableFields follow the same
        ''' sequence: grid options, data source inside BeginUpdate/EndUpdate, the SQL-list context
        ''' menu, no frozen columns, _IsSQLQuery set, export names, hit text cleared, then
        ''' ListLoaded. This method does not check dt for Nothing, and the cursor is reset only when
        ''' the method runs to its end.
        ''' </summary>
        Public Sub ShowTables()

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            Dim dt = _App.NetObjects.Functions.GetDataTableTables(_App)

            'Tabelle im Grid anzeigen
            SetGridOptions(False)
            With GridGroupingControl
                .BeginUpdate()
                .SetDataSource(dt, False, True)

                .ContextMenuDev = _ContextMenuSQLList

                'Spaltenfixierung entfernen
                .EingefroreneSpalten = 0

            End With
            _IsSQLQuery = True 'Schnellinfo wird angezeigt, deshalb Spaltennamen deaktivieren.

            With GridGroupingControl
                .EndUpdate(True)
                .Refresh()
            End With

            _ExportFileName = "MBCS_Tabellen"
            _ExportTabName = "Daten"
            SetTrefferText("")

            RaiseEvent ListLoaded("Tabellen", "ShowData")
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End Sub

        ''' <summary>
        ''' The pattern accepts one or more dot-separated name parts. Each part is either
        ''' [bracketed], "double-quoted", or made of word characters plus $ and #. For example,
        ''' dbo.[My Table] matches, while "tbl x" fails because parts must be joined by a dot.
        ''' Rejected names end the method without a message.
        ''' </summary>
        Private Sub ShowTableData(TableName As String)

            'Nur einfache oder in Klammern/Anführungszeichen gesetzte Tabellennamen zulassen
            If TableName Is Nothing OrElse Not Regex.IsMatch(TableName, "^\s*((\[[^\]]+\]|""[^""]+""|[\w$#]+)\.)*(\[[^\]]+\]|""[^""]+""|[\w$#]+)\s*$") Then
                Exit Sub
            End If

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            Dim result As DataSet
            ' Each dialect reads at most 1000 rows. Oracle gets the same limit through ROWNUM <
            ' 1001. Every branch uses the OLEDB connection, transaction and command timeout of the
            ' current database.
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                    result = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP 1000 * FROM " & TableName, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                Case eDBMS.eSQLServer, eDBMS.eSQLServer
                    result = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP (1000) * FROM " & TableName, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                Case eDBMS.eOracle
                    result = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM " & TableName & " WHERE ROWNUM < 1001", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                Case eDBMS.ePostGreSQL, eDBMS.eSQLite
                    result = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM " & TableName & " LIMIT 1000", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                Case Else
                    result = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP (1000) * FROM " & TableName, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
            End Select

            ' When no DataSet comes back, only the cursor is reset and the grid keeps its previous
            ' content.
            If result Is Nothing Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'Tabelle im Grid anzeigen
            SetGridOptions(False)
            With GridGroupingControl
                .BeginUpdate()
                .SetDataSource(result.Tables(0), False, True)

                .ContextMenuDev = _ContextMenuSQLList

                'Spaltenfixierung entfernen
                .EingefroreneSpalten = 0

            End With
            _IsSQLQuery = True 'Schnellinfo wird angezeigt, deshalb Spaltennamen deaktivieren.

            With GridGroupingControl
                .EndUpdate(True)
                .Refresh()
            End With

            ' For example, table tblX exports as "MBCS_tblX" on sheet "Daten".
            _ExportFileName = "MBCS_" & TableName
            _ExportTabName = "Daten"
            SetTrefferText("")

            RaiseEvent ListLoaded(TableName, "ShowTables")

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End Sub

        ''' <summary>
        ''' Shows the field definitions of one table. The name is passed on exactly as parsed from
        ''' the console, without the pattern check ShowTableData applies. A Nothing result leaves
        ''' the grid unchanged.
        ''' </summary>
        Private Sub ShowTableFields(TableName As String)

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            Dim dt = _App.NetObjects.Functions.GetDataTableTableFields(_App, TableName)
            If dt Is Nothing Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'Tabelle im Grid anzeigen
            SetGridOptions(False)
            With GridGroupingControl
                .BeginUpdate()
                .SetDataSource(dt, False, True)

                .ContextMenuDev = _ContextMenuSQLList

                'Spaltenfixierung entfernen
                .EingefroreneSpalten = 0

            End With
            _IsSQLQuery = True 'Schnellinfo wird angezeigt, deshalb Spaltennamen deaktivieren.

            With GridGroupingControl
                .EndUpdate(True)
                .Refresh()
            End With

            ' The "_Def" suffix keeps a field-definition export apart from a data export of the
            ' same table, for example "MBCS_tblX_Def".
            _ExportFileName = "MBCS_" & TableName & "_Def"
            _ExportTabName = "Daten"
            SetTrefferText("")

            RaiseEvent ListLoaded(TableName, "ShowTables")

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End Sub

#End Region

#End Region

    End Class

End Namespace
