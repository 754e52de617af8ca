' Runs the list control's query and grid actions that the filter bar triggers. SetFilter passes a
' filter text to Beobachtungen.SetFilter and saves user SQL. It then translates and sorts the
' returned error text, and either refreshes the grid or shows a dialog picked by error content,
' editor context and user group. CheckFilterClicked checks a WHERE clause without loading the
' list, after the same optional syntax correction. ExecuteCommand parses typed keywords and routes
' them to ShowTables, ShowTableFields or ShowTableData, which replace the grid's data source with
' table listings or raw rows, mark the list as an SQL query, set export names and raise
' ListLoaded.
Option Explicit On

Imports System.Text
Imports System.Text.RegularExpressions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Microsoft.Samples

Partial Public Class Beobachtungen_List

    Inherits System.Windows.Forms.UserControl

#Region "Aktionen für und durch SFDrop bzw. _SearchBar"

    ' die Suche oder Filterung soll durchgeführt und das Ergebnis im DataGrid angezeigt werden
    Public Function SetFilter(ByVal FilterModus As clsBeobachtungenList.eFilterModus, ByVal FilterText As String, Optional ByVal FilterOrderClause As String = "", _
                              Optional ByVal FilterTextOriginal As String = "", Optional ByVal NoMessage As Boolean = False) As Boolean

        ' Errortext is the only success signal: an empty string after the query means success, and
        ' any text selects one of the error branches below.
        Dim Errortext As String
        Dim DiaResult As DialogResult
        Dim twMBCS As FrmSQLText
        ' SQLText starts empty and is handed to Beobachtungen.SetFilter; the error branches treat
        ' a non-empty value after that call as the statement text to show and copy to the
        ' clipboard.
        Dim SQLText As String = ""

        Try

            ' The wait cursor and the busy key "QueryList" are set before the query, and DoEvents
            ' lets the cursor change paint before the blocking call runs.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("QueryList")
            System.Windows.Forms.Application.DoEvents()

            ' Correction is applied only to user-written SQL and only when the option is on; other
            ' filter modes pass their text unchanged.
            If Optionen.AppSettings.SQLStatement_Synatxkorrektur And FilterModus = clsBeobachtungenList.eFilterModus.BenutzerSQL Then
                FilterText = Beobachtungen.UpdateWhereClauseSyntax(FilterText)
            End If

            ' ggf. vorhandene Sortierung des Grids löschen.
            ' Grundlage: eine ORDER BY-Anweisung muss als SQL- Bestandteil übergeben werden.
            If FilterOrderClause <> "" Or FilterText.ToUpper.Contains(" ORDER BY ") Then
                ' Clearing grid sorts lets the SQL ORDER BY decide row order; the text is
                ' uppercased first, so " order by " also matches, but a space is required on both
                ' sides of the keywords.
                Me.GridGroupingControl.TableDescriptor.SortedColumns.Clear()
            End If

            ' Abfage des Recordsets und Anzeige der Daten im Grid durch den Grouping-Filter.
            Errortext = Beobachtungen.SetFilter(FilterModus, FilterText, True, FilterOrderClause, SQLText)

            ' Abfragetext speichern
            If FilterTextOriginal <> "" Then
                ' When the caller supplies the uncorrected text, that is saved instead of
                ' FilterText, which the correction above may have rewritten; only BenutzerSQL mode
                ' is saved, and it happens before the error check, so a failing query is
                ' remembered too.
                If FilterModus = clsBeobachtungenList.eFilterModus.BenutzerSQL Then
                    _App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FilterText", FilterTextOriginal)
                End If
            Else
                If FilterModus = clsBeobachtungenList.eFilterModus.BenutzerSQL Then
                    _App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FilterText", FilterText)
                End If
            End If

            ' Original Oracle-Fehlermeldungen übersetzen
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    ' Translation happens before the substring checks below, so those checks see
                    ' the translated eOracle message rather than the raw one.
                    Errortext = _App.NetObjects.Access.TranslateOracleError(Errortext)
                Case Else
                    ' Errortext bleibt unverändert
            End Select

            ' Branch order matters: "keine Treffer" is tested before the ambiguous-column case,
            ' and both before the editor-context cases, so a message holding both phrases gets the
            ' no-hit dialog.
            If Errortext = "" Then
                Select Case FilterModus
                    ' In DBF-load mode the grid is not refreshed here; further work is left to the
                    ' handlers of DBFFileLoaded.
                    Case clsBeobachtungenList.eFilterModus.DBFFileLoaded
                        ' anderer Inhalt für Suchstring. Dieser wird nur als Indikator zum Thema DBF-Import zugerechnet.
                        ' Sobald das DataGrid befüllt wurde, kann die weitere Abarbeitung erfolgen.
                        RaiseEvent DBFFileLoaded()
                    Case Else
                        ' All other modes rebuild the list through RefreshList with the arguments
                        ' False, 5, False.
                        Call RefreshList(False, 5, False)
                End Select

                ' The cursor and busy state are reset before returning True; the Finally block
                ' repeats the same reset.
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                _App.BusyEnd("QueryList")
                System.Windows.Forms.Application.DoEvents()
                SetFilter = True

            Else

                ' An empty result is reported as information, not as an error; NoMessage
                ' suppresses only this dialog, never the error dialogs below.
                If Errortext.Contains("keine Treffer") Then
                    If NoMessage = False Then
                        Call ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "SQL-Abfrage ohne Ergebnis", TaskDialogIcon.Information, _
                                            Errortext, TaskDialogCommonButtons.Ok, "")
                    End If
                    SetFilter = False

                    ' Prüfen, ob die Syntaxformatierung ausgeschaltet ist, und die Ursache dieses Fehlers sein könnte
                ElseIf Errortext.Contains("Mehrdeutiger Spaltenname") And _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = False Then

                    ' Offered only while correction is off; the answer is stored and the design
                    ' redrawn, but the query is not rerun, so the user must start it again.
                    DiaResult = ShowTaskDialog(_App.System.MainWindow, "Mehrdeutiger Spaltenname", "Möchten Sie die Syntaxkorrektur aktivieren?", _
                                               TaskDialogIcon.Warning, Errortext & vbNewLine & vbNewLine & "Die in der SQL-Syntax angegebenen Spaltenbezeichnungen sind nicht eindeutig. " & _
                                                   "Durch die automatische Syntaxkorrektur kann dieser Fehler möglicherweise behoben werden." & vbNewLine & vbNewLine & _
                                                   "Möchten Sie die automatische Syntaxkorrektur einschalten?", _
                                               TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 280)

                    ' Choosing No leaves the settings untouched; in both cases the function
                    ' returns False.
                    If DiaResult = Windows.Forms.DialogResult.Yes Then
                        _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = True
                        _App.Optionen.AppSettings.Store()
                        Call RefreshDesign()

                        Call ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Syntaxkorrektur eingeschaltet", TaskDialogIcon.Information, _
                                            "Führen Sie nun die Abfrage erneut durch!", TaskDialogCommonButtons.Ok, "")
                    End If
                    SetFilter = False

                ElseIf Me.Application.EditorContext = clsApplication.eEditorContextEnum.OpenForEdit Then

                    ' The clipboard receives the trimmed statement, while the dialog footnote gets
                    ' it after two line breaks so it appears below the advice text.
                    If SQLText <> "" Then
                        SQLText = vbNewLine & vbNewLine & SQLText.Trim
                        Clipboard.SetText(SQLText.Trim)
                    End If
                    Call ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "SQL-Abfrage ohne Ergebnis", TaskDialogIcon.Warning, _
                                        "Ursache: " & vbNewLine & Errortext, TaskDialogCommonButtons.Ok, "Ändern Sie Ihre Abfrage-Parameter so, " & _
                                        "dass die Abfrage fehlerfrei ausgeführt werden kann." & SQLText, 220)

                    SetFilter = False

                ElseIf Me.Application.EditorContext = clsApplication.eEditorContextEnum.OpenedForNewSearchFrame Then

                    ' In a new search frame the groups Erfasser_2, Admin_3 and DatenbankAdmin_4
                    ' get the same task dialog as the other contexts; every other group gets the
                    ' FrmSQLText window instead.
                    Select Case _App.User.UserGroup
                        Case clsEnums.eUserGroup.Erfasser_2, _
                             clsEnums.eUserGroup.Admin_3, clsEnums.eUserGroup.DatenbankAdmin_4

                            If SQLText <> "" Then
                                SQLText = vbNewLine & vbNewLine & SQLText.Trim
                                Clipboard.SetText(SQLText.Trim)
                            End If
                            Call ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "SQL-Abfrage ohne Ergebnis", TaskDialogIcon.Warning, _
                                                "Ursache: " & vbNewLine & Errortext, TaskDialogCommonButtons.Ok, "Ändern Sie Ihre Abfrage-Parameter so, " & _
                                                "dass die Abfrage fehlerfrei ausgeführt werden kann." & SQLText, 220)
                        Case Else
                            twMBCS = New FrmSQLText
                            twMBCS.Text = Me.Application.Version.AppTitle

                            ' Without statement text the SQL box shows a permission notice; the
                            ' SQL frame is visible only when the user's ShowSQL is set.
                            If SQLText = "" Then
                                twMBCS.Text_SQL = "Sie verfügen nicht über die ausreichenden " & _
                                                "Berechtigungen, um Ihre Abfrage auf dem Datenbankserver auszuführen."
                            Else
                                twMBCS.Text_SQL = SQLText
                            End If

                            twMBCS.Text_Error = Errortext
                            twMBCS.Text_Solution1 = "Ändern Sie Ihre Abfrage so, dass sie ausgeführt werden kann."

                            twMBCS.CtlFrameSQL.Visible = _App.User.ShowSQL
                            ' The window is modal, so it is disposed as soon as the user closes
                            ' it.
                            twMBCS.ShowDialog()
                            twMBCS.Dispose()
                    End Select
                    SetFilter = False

                Else

                    ' Remaining editor contexts get the same copy-and-dialog handling as the
                    ' OpenForEdit branch.
                    If SQLText <> "" Then
                        SQLText = vbNewLine & vbNewLine & SQLText.Trim
                        Clipboard.SetText(SQLText.Trim)
                    End If
                    Call ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "SQL-Abfrage ohne Ergebnis", TaskDialogIcon.Warning, _
                                        "Ursache: " & vbNewLine & Errortext, TaskDialogCommonButtons.Ok, "Ändern Sie Ihre Abfrage-Parameter so, " & _
                                        "dass die Abfrage fehlerfrei ausgeführt werden kann." & SQLText, 220)

                    SetFilter = False

                End If
            End If

        Catch ex As Exception
            ' Any exception is shown in a message box and reported as False; the Finally block
            ' still resets the cursor.
            MessageBox.Show(ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SetFilter = False

        Finally
            ' Runs on every path, so the busy key opened at the start is closed even after an
            ' exception.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            _App.BusyEnd("QueryList")
            System.Windows.Forms.Application.DoEvents()

        End Try

    End Function

    'Wenn der Filtertext verändert wird soll überprüft werden, ob die Syntax korrekt ist
    Private Sub FilterBar_CheckFilterClicked(ByVal FilterText As String) Handles _FilterBar.CheckFilterClicked

        ' Checks the filter bar text through Beobachtungen.CheckWhereClause in the current
        ' FilterModus and reports the result in a task dialog; the grid itself is not reloaded.
        Dim strError As String
        Dim blnIsUpdateSQL As Boolean = False
        Dim blnHasSubSQL As Boolean = False

        Dim Heading As String = ""
        Dim Text As String = ""
        Dim Footnote As String = ""

        ' Format des FilterTextes planmäßig ab; wird bereits zusätzlich überprüft, wenn der Focus die Textbox veerlässt.
        If FilterText.Trim = "" OrElse FilterText.Trim = "WHERE" Then Exit Sub

        ' Update statements are checked first and stopped for users without SQLUpdate; text that
        ' is not an update skips this check.
        blnIsUpdateSQL = _App.NetObjects.Access.IsUpdateSQL(FilterText)
        If blnIsUpdateSQL Then
            If _App.User.SQLUpdate = False Then
                ' Anzeige: Sie haben nicht die ausreichenden Rechte für diese Aktion!
                MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        FilterText = FilterText.Trim
        If Optionen.AppSettings.SQLStatement_Synatxkorrektur = True Then
            ' Subqueries are detected only while correction is on, because the warning is about
            ' that combination; the test uppercases the text, so "(select x" matches but "(
            ' SELECT" does not.
            If FilterText.ToUpper.Contains("(SELECT ") Then blnHasSubSQL = True
            FilterText = Beobachtungen.UpdateWhereClauseSyntax(FilterText)
        End If

        ' Abfrage der Syntax durchführen
        strError = Beobachtungen.CheckWhereClause(FilterText, Beobachtungen.FilterModus, False, "", "")

        ' A successful check that contains a subquery still yields a warning dialog instead of the
        ' success message.
        If strError = "" Then
            If blnHasSubSQL Then
                Footnote = "Unterabfrage mit Syntaxkorrektur."

                Text = "Sie haben in Ihrer Abfrage eine Unterabfrage verwendet. Gleichzeitig ist " & _
                       "die automatische Syntaxkorrektur aktiv. Dies kann zu Fehlern im Abfrageergebnis " & _
                       "führen." & vbNewLine & vbNewLine & _
                       "Bitte prüfen Sie Ihr Ergebnis auf Plausibilität. Deaktivieren Sie gegebenenfalls " & _
                       "die automatische Syntaxkorrektur und führen Sie die Abfrage erneut aus."

                Heading = "Bei der automatischen Syntaxkorrektur werden Feldzuordnungen ohne Tabellenangabe " & _
                "(z. B. GUID_Ort anstatt tblGeometrie.GUID_Ort) gegebenenfalls einer falschen Tabelle " & _
                "zugeordnet. Dadurch wird das Abfrageergebnis unter Umständen verfälscht."

                ' The heading explains that columns without a table prefix may be matched to the
                ' wrong table during correction.
                _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, Footnote, TaskDialogIcon.Warning, Text, TaskDialogCommonButtons.Ok, Heading, 250)

            Else
                Footnote = "Syntax in Ordnung."

                Text = "Die angegebene Syntax konnte erfolgreich ausgeführt werden."

                Heading = ""

                _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, Footnote, TaskDialogIcon.Information, Text, TaskDialogCommonButtons.Ok, Heading, 200)
            End If

        Else
            Call ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Syntax fehlerhaft!", TaskDialogIcon.Warning, _
                                "Die angegebene Syntax konnte nicht erfolgreich ausgeführt werden." & vbNewLine & vbNewLine & strError, _
                                TaskDialogCommonButtons.Ok, "Ändern Sie Ihre " & _
                                "Abfrage so, dass diese fehlerfrei ausgeführt werden kann.", 220)

        End If

    End Sub

    ' Dient der Festlegung und Abarbeitung von Kommandos, die über ctlSFDrop.SFKeyword übergeben werden.
    Private Sub FilterBar_ExecuteCommand(ByVal Command As String) Handles _FilterBar.ExecuteCommand

        ' The enum is compared by value: for groups ranked below Erfasser_2 every command is
        ' ignored without a message.
        If _App.User.UserGroup < clsEnums.eUserGroup.Erfasser_2 Then Exit Sub

        Dim Index As Integer
        Dim TableName As String

        ' Matching uses the trimmed, lowercased command, so "SHOWTABLES " and "showtables" both
        ' reach the ShowTables case.
        Select Case Command.Trim.ToLower

            Case "?", "help"
                ' The help text lists only the three table commands.
                Dim Text As New Text.StringBuilder

                Text.Append("ShowTables" & vbTab & vbTab & "Tabellenstruktur anzeigen" & vbNewLine)
                Text.Append("ShowTable(<TabellenName>)" & vbTab & "Feldstruktur der Tabelle anzeigen" & vbNewLine)
                Text.Append("ShowData(<TabellenName>)" & vbTab & "Daten der Tabelle anzeigen" & vbNewLine)

                MessageBox.Show(Text.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Case "ShowTables".ToLower
                Call ShowTables()

            Case "RunSubCreateBeobachtungen2019".ToLower
                RaiseEvent RunUserCode("RunSubCreateBeobachtungen2019")

            Case Else
                ' Parameterised commands land here because they equal no fixed case; example
                ' "ShowTable(tblX)": IndexOf("(") gives 9, Substring(10) yields "tblX)", and
                ' removing the parentheses leaves "tblX".
                If Command.ToLower.Trim.StartsWith("showtable(") Then
                    Index = Command.Trim.IndexOf("(")
                    TableName = Command.Trim.Substring(Index + 1)
                    TableName = TableName.Replace("(", "")
                    TableName = TableName.Replace(")", "")

                    Call ShowTableFields(TableName)

                ElseIf Command.ToLower.Trim.StartsWith("showdata(") Then
                    ' Same parsing as ShowTable; ShowTableData then screens the name before it
                    ' goes into SQL.
                    Index = Command.Trim.IndexOf("(")
                    TableName = Command.Trim.Substring(Index + 1)
                    TableName = TableName.Replace("(", "")
                    TableName = TableName.Replace(")", "")

                    Call ShowTableData(TableName)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Lists the database's tables from GetDataTableTables; ListLoaded gets "ShowData" as its
    ''' second argument here, while the per-table views pass "ShowTables".
    ''' </summary>
    Public Sub ShowTables()

        Dim dtData As DataTable

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        dtData = _App.NetObjects.Functions.GetDataTableTables(_App)

        ' The sequence SetGridOptions, BeginUpdate, SetDataSource, EndUpdate(True) is shared by
        ' all three Show methods, so the grid is redrawn once after the source and columns have
        ' changed.
        Call SetGridOptions(False)

        With Me.GridGroupingControl
            .BeginUpdate()
            .SetDataSource(dtData, False, True)
            .ContextMenuStrip = _ContextMenuSQLList
            ' The frozen column count is set to 0 for the new column set.
            .TableModel.Cols.SetFrozenCount(0, False)
        End With

        ' _IsSQLQuery marks the grid as showing raw query data; every Show method sets it.
        _IsSQLQuery = True

        With Me.GridGroupingControl
            .EndUpdate(True)
            .Refresh()
        End With

        ' Export names follow the content: "MBCS_Tabellen" here, "MBCS_" plus the table name for
        ' data and the same with "_Def" for field lists.
        _ExportFileName = "MBCS_Tabellen"
        _ExportTabName = "Daten"

        ' Trefferanzahl aktualisieren
        Call SetTrefferText("")

        ' Methode für die Selektion der ParentBox aufrufen: zunächst geht es 
        ' zurück zur Hauptsuchliste; von dort aus kann in eine beliebige Detailbox verzweigt werden.
        RaiseEvent ListLoaded("Tabellen", "ShowData")

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows at most 1000 rows of one table; the name must consist only of word characters, dots, $
    ''' and #, so "dbo.tblX" passes while "tbl X" or "tbl(X)" returns without a query.
    ''' </summary>
    Private Sub ShowTableData(ByVal TableName As String)

        Dim dsData As DataSet

        ' nur einfache Tabellennamen zulassen
        If Not Regex.IsMatch(TableName, "^[\w\.\$#]+$") Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        Select Case _App.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eAccess
                ' eAccess writes the limit as TOP 1000 without parentheses.
                dsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP 1000 * FROM " & TableName, _
                                                           _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.ODBC
                dsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP (1000) * FROM " & TableName, _
                                                           _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Case Standard.BaseClasses.Enums.eDBMS.eOracle
                ' ROWNUM < 1001 returns rows 1 to 1000, the same limit as TOP (1000) in the other
                ' branches.
                dsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM " & TableName & " WHERE ROWNUM < 1001", _
                                                           _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Case Else
                dsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP (1000) * FROM " & TableName, _
                                                           _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        End Select

        ' A Nothing result leaves the grid unchanged and only resets the cursor.
        If dsData Is Nothing Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Call SetGridOptions(False)

        With Me.GridGroupingControl
            .BeginUpdate()
            .SetDataSource(dsData.Tables(0), False, True)
            .ContextMenuStrip = _ContextMenuSQLList
            .TableModel.Cols.SetFrozenCount(0, False)
        End With

        _IsSQLQuery = True

        With Me.GridGroupingControl
            .EndUpdate(True)
            .Refresh()
        End With

        _ExportFileName = "MBCS_" & TableName
        _ExportTabName = "Daten"

        ' Trefferanzahl aktualisieren
        Call SetTrefferText("")

        ' Methode für die Selektion der ParentBox aufrufen: zunächst geht es 
        ' zurück zur Hauptsuchliste; von dort aus kann in eine beliebige Detailbox verzweigt werden.
        RaiseEvent ListLoaded(TableName, "ShowTables")

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows the field list of one table built by GetDataTableTableFields, with the same grid setup
    ''' as ShowTableData.
    ''' </summary>
    Private Sub ShowTableFields(ByVal TableName As String)

        Dim dtData As DataTable

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        dtData = _App.NetObjects.Functions.GetDataTableTableFields(_App, TableName)
        ' Nothing leaves the current grid content as it is and only resets the cursor.
        If dtData Is Nothing Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Call SetGridOptions(False)

        With Me.GridGroupingControl
            .BeginUpdate()
            .SetDataSource(dtData, False, True)
            .ContextMenuStrip = _ContextMenuSQLList
            .TableModel.Cols.SetFrozenCount(0, False)
        End With

        _IsSQLQuery = True

        With Me.GridGroupingControl
            .EndUpdate(True)
            .Refresh()
        End With

        ' The "_Def" suffix separates field-list exports from data exports of the same table.
        _ExportFileName = "MBCS_" & TableName & "_Def"
        _ExportTabName = "Daten"

        ' Trefferanzahl aktualisieren
        Call SetTrefferText("")

        ' Methode für die Selektion der ParentBox aufrufen: zunächst geht es 
        ' zurück zur Hauptsuchliste; von dort aus kann in eine beliebige Detailbox verzweigt werden.
        RaiseEvent ListLoaded(TableName, "ShowTables")

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
