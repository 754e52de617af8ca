' Runs SQL typed into the filter bar of the observation list and keeps the filter bar's menu and
' font in step with the app settings. A Show command runs a query and binds its first table to the
' grouping grid. Copy, Paste and Cut run the statement inside a transaction that the user commits
' or discards after seeing the affected row count. Permission checks in a first Select Case end
' the handler early, so the second Select only runs allowed commands. The other handlers pass
' filter-bar events on as this control's own events and set the context menu's states just before
' it opens.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PDF
Imports Microsoft.Samples
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

#Region "Menu declarations"

    ''' <summary>
    ''' Handles one filter-bar command in two passes, a permission check and then execution, and the
    ''' Finally block resets the cursor on every exit, including each Exit Sub inside the Try.
    ''' </summary>
    Private Sub FilterBar_ExecuteSQLCommand(CommandType As FilterBar.eCommandType, Command As String) Handles _FilterBar.ExecuteSQLCommand
        Dim i As Integer
        Dim ResultDataSet As DataSet
        Dim ErrorMessage As String
        Dim IsUpdateSQL As Boolean = False
        Dim OwnsTransaction As Boolean = False

        Try

            ' A blank or whitespace-only command ends the handler before any permission message or
            ' database call.
            If Command.Trim() = "" Then Exit Sub

            Select Case CommandType
                Case FilterBar.eCommandType.Show
                    ' Show may carry an update statement, so IsUpdateSQL decides whether the
                    ' SQLUpdate or the SQLSelect right is checked.
                    IsUpdateSQL = _App.NetObjects.Access.IsUpdateSQL(Command)
                    If IsUpdateSQL = True Then
                        If _App.User.SQLUpdate = False Then
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Else 'SQLSelect
                        If _App.User.SQLSelect = False Then
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    End If
                ' Copy, Paste and Cut need SQLUpdate whatever the statement text is, because the
                ' second pass always runs them through Execute.
                Case FilterBar.eCommandType.Copy
                    If _App.User.SQLUpdate = False Then
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Case FilterBar.eCommandType.Paste
                    If _App.User.SQLUpdate = False Then
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Case FilterBar.eCommandType.Cut
                    If _App.User.SQLUpdate = False Then
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
            End Select

            Select Case CommandType
                Case FilterBar.eCommandType.Show
                    ' The wait cursor is set both on the control and through Cursor, and every
                    ' path below resets both.
                    Me.UseWaitCursor = True
                    Cursor = Cursors.WaitCursor

                    ' The query runs on the shared OLEDB connection and passes the current OLEDB
                    ' transaction, so a query issued while a transaction is open sees that
                    ' transaction's changes.
                    ResultDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Command, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

                    ' A Nothing result is treated as failure, and the cursor is reset before the
                    ' message box so the dialog does not show a wait cursor.
                    If ResultDataSet Is Nothing Then
                        Me.UseWaitCursor = False
                        Cursor = Cursors.Default
                        MessageBox.Show("Bei der Verarbeitung der Abfrage ist ein Fehler aufgetreten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        SetGridOptions(False)

                        With GridGroupingControl
                            ' BeginUpdate holds back grid repainting until the EndUpdate call
                            ' below.
                            .BeginUpdate() 'Hier wir das Anzeigen und das Dick-Rot von den Schaltern unterdrückt

                            ' Only the first table of the result set is bound; any further tables
                            ' are ignored.
                            .SetDataSource(ResultDataSet.Tables(0), False, True)
                            .ContextMenuStrip = _ContextMenuSQLList
                            ' Frozen columns are cleared because the columns of an ad-hoc result
                            ' need not match the layout that froze them.
                            .TableModel.Cols.SetFrozenCount(0, False)
                        End With

                        ' Marks the grid as showing a user SQL result, not the normal observation
                        ' list.
                        _IsSQLQuery = True

                        ' In Papierkorb filter mode the ListLoaded event also passes the
                        ' ClosePapierkorb action; every other mode passes an empty action.
                        Select Case _Beobachtungen.FilterModus
                            Case clsBeobachtungenList.eFilterModus.Papierkorb
                                RaiseEvent ListLoaded("Papierkorb", "ClosePapierkorb")

                            Case Else
                                RaiseEvent ListLoaded("Liste", "")
                        End Select

                        With GridGroupingControl
                            ' EndUpdate comes after ListLoaded, so changes made by event handlers
                            ' are painted together with the new data source.
                            .EndUpdate(True)
                            .Refresh()
                        End With

                        ' The hit text counts the records in the grid's table after binding, for
                        ' example 1234 rows shown through FormatTausendertrennzeichen followed by
                        ' " Datensätze".
                        SetTrefferText(BaseClasses.clsGlobalFunctions.FormatTausendertrennzeichen(GridGroupingControl.Table.Records.Count) & " Datensätze")

                        ' Fixed export names are used because a free SQL result has no
                        ' list-specific name to derive them from.
                        _ExportFileName = "MBCS_BenutzerSQL"
                        _ExportTabName = "Daten"

                        RefreshShowFilterBar()

                        Me.UseWaitCursor = False
                        Cursor = Cursors.Default
                    End If
                Case FilterBar.eCommandType.Copy, FilterBar.eCommandType.Paste, FilterBar.eCommandType.Cut
                    ' An open transaction is refused because the commit or rollback below would
                    ' also end that other transaction's work.
                    If _App.Database.HasTransaction = True Then
                        MessageBox.Show("Auf Ihrer Datenbankverbindung ist bereits eine Transaktion aktiv." & vbNewLine &
            "Die Ausführung des SQL-Statements ist daher nicht möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        ' Any answer other than Yes leaves the handler before a transaction is
                        ' started.
                        If MessageBox.Show("Möchten Sie das eingegebene SQL-Statement absetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

                        Me.UseWaitCursor = True
                        Cursor = Cursors.WaitCursor

                        _App.Database.BeginTransaction()
                        ' The flag is set right after BeginTransaction so the Catch block rolls
                        ' back only a transaction this handler opened.
                        OwnsTransaction = True

                        ' Execute returns the affected row count, which drives the choice below.
                        i = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, Command, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                        Me.UseWaitCursor = False
                        Cursor = Cursors.Default

                        Select Case i
                            ' With no affected rows there is nothing to keep, so the transaction
                            ' is rolled back without asking.
                            Case 0
                                MessageBox.Show("Von dem abgesetzten SQL-Statement sind keine Datensätze betroffen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                _App.Database.RollbackTransaction()
                            Case 1
                                ' For a single row the user must answer Yes to commit; No, or
                                ' closing the dialog, rolls back.
                                If MessageBox.Show("Von dem abgesetzten SQL-Statement ist 1 Datensatz betroffen." & vbNewLine & vbNewLine &
                            "Möchten Sie die Transaktion abschließen?",
                            _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                                    _App.Database.RollbackTransaction()
                                    MessageBox.Show("Die Transaktion wurde verworfen. Es wurden keine Datensätze geändert oder gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Else
                                    _App.Database.CommitTransaction()
                                    MessageBox.Show("Das angegebene SQL-Statement wurde erfolgreich durchgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Case Else
                                ' For other counts, for example 250, the message shows the
                                ' formatted count and the same Yes or No choice decides commit or
                                ' rollback.
                                If MessageBox.Show("Von dem abgesetzten SQL-Statement sind " & BaseClasses.clsGlobalFunctions.FormatTausendertrennzeichen(i) & " Datensätze betroffen." & vbNewLine & vbNewLine &
                            "Möchten Sie die Transaktion abschließen?",
                            _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                                    _App.Database.RollbackTransaction()
                                    MessageBox.Show("Die Transaktion wurde verworfen. Es wurden keine Datensätze geändert oder gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Else
                                    _App.Database.CommitTransaction()
                                    MessageBox.Show("Das angegebene SQL-Statement wurde erfolgreich durchgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                        End Select
                    End If
            End Select

        Catch ex As Exception
            Me.UseWaitCursor = False
            Cursor = Cursors.Default

            ' The raw exception text goes through TranslateOracleError before it is shown in the
            ' task dialog.
            ErrorMessage = _App.NetObjects.Access.TranslateOracleError(ex.Message)

            With _App.System
                BaseClasses.clsGlobalFunctions.ShowTaskDialog(.MainWindow, "MultiBaseCS", "SQL-Befehl nicht erfolgreich", TaskDialogIcon.Warning, "Bei der Verarbeitung der Abfrage ist ein Fehler aufgetreten." & vbNewLine & vbNewLine &
                                            "Ursache: " & vbNewLine & ErrorMessage,
                                            TaskDialogCommonButtons.Ok, "Bitte ändern Sie Ihre Abfrage-Parameter so, dass die Abfrage fehlerfrei ausgeführt werden kann.", 200, "",
                                            TaskDialogIcon.Information)
            End With

            ' Rolls back only the transaction started here, so a failed Execute never leaves
            ' its transaction open.
            If OwnsTransaction = True AndAlso _App.Database.HasTransaction = True Then _App.Database.RollbackTransaction()
        Finally
            Me.UseWaitCursor = False
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' A font change in the filter bar is written to the app settings and stored at once, so it
    ''' persists without a separate save step.
    ''' </summary>
    Private Sub FilterBar_FontChanged(sender As Object, e As EventArgs) Handles _FilterBar.FontChanged
        Optionen.AppSettings.SQLStatementFont_Font = _FilterBar.Font
        Optionen.AppSettings.Store()
    End Sub

    Private Sub FilterBar_LoadFilterClicked() Handles _FilterBar.LoadFilterClicked
        RaiseEvent SQLStatement_Load()
    End Sub

    Private Sub FilterBar_SaveFilterClicked() Handles _FilterBar.SaveFilterClicked
        ' The save event carries the current filter text and is only raised while a filter bar
        ' exists.
        If _FilterBar Is Nothing = False Then RaiseEvent SQLStatement_Save(_FilterBar.FilterText)
    End Sub

    Private Sub FilterBar_SyntaxClicked(ShortText As String, Tag As Object) Handles _FilterBar.SyntaxClicked
        ' The syntax click is passed on unchanged, with its short text and tag.
        RaiseEvent SQLStatement_SyntaxClicked(ShortText, Tag)
    End Sub


    Private Sub _ContextMenuFilterBar_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuFilterBar.Opening

        ' With no filter bar there are no font or state values to read, so the menu opens with its
        ' last states.
        If _FilterBar Is Nothing = True Then Exit Sub

        ' Items are looked up by the enum member's name, so each menu item's Name must match that
        ' text exactly.
        With CType(_ContextMenuFilterBar.Items.Item(eMenu.cCMenu_FilterBar_SyntaxCheck.ToString), ToolStripMenuItem)
            .Checked = Optionen.AppSettings.SQLStatement_Synatxkorrektur
        End With
        With CType(_ContextMenuFilterBar.Items.Item(eMenu.cCMenu_FilterBar_ShowFilter.ToString), ToolStripMenuItem)
            ' Show Filter is only enabled while the observation where clause is not blank.
            .Enabled = _Beobachtungen.WhereClause.Trim <> ""

        End With
        With CType(_ContextMenuFilterBar.Items.Item(eMenu.cCMenu_FilterBar_SimpleSyntaxHelp.ToString), ToolStripMenuItem)
            .Checked = IsUseSimpleSyntaxHelp
        End With

        ' The font-size submenu checks just the entry that equals the filter bar's current
        ' FontSize.
        With CType(_ContextMenuFilterBar.Items.Item(eMenu.cCMenu_FilterBar_FontSize.ToString), ToolStripMenuItem)
            With CType(.DropDownItems(eMenu.cCMenu_FilterBar_FontSize_Small.ToString), ToolStripMenuItem)
                .Checked = _FilterBar.FontSize = FilterBar.eFontSize.Small
            End With
            With CType(.DropDownItems(eMenu.cCMenu_FilterBar_FontSize_Medium.ToString), ToolStripMenuItem)
                .Checked = _FilterBar.FontSize = FilterBar.eFontSize.Medium
            End With
            With CType(.DropDownItems(eMenu.cCMenu_FilterBar_FontSize_Large.ToString), ToolStripMenuItem)
                .Checked = _FilterBar.FontSize = FilterBar.eFontSize.Large
            End With
        End With

        ' The KI prompt item and its separator share one condition, shown only for app types
        ' ordered above Home in clsEnums.eAppType.
        _ContextMenuFilterBar.Items.Item(eMenu.cCMenu_FilterBar_KIPrompt.ToString).Visible = Application.Version.AppType > clsEnums.eAppType.Home
        _ContextMenuFilterBar.Items.Item(eMenu.cCMenu_FilterBar_KIPromptSeperator.ToString).Visible = Application.Version.AppType > clsEnums.eAppType.Home

    End Sub

#End Region

End Class
