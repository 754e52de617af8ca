' Handles events from the SQL filter bar, the result grid and the main splitter of the
' Beobachtungen list control. SQL typed into the filter bar is first checked against the user's
' SQL rights. It is then either loaded into the grid, which switches the grid to the SQL context
' menu and sets _IsSQLQuery, or executed inside a transaction that the user must confirm. When a
' context menu opens, the attached menu decides which preparer runs: the short SQL menu or the
' full list menu. The full list menu is recomputed on every opening from the selection count,
' edition, app type, user options and admin exclusions. Font changes and the clamped splitter
' height are saved to settings or the registry at once.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports Microsoft.Samples

Namespace DevEx

Partial Public Class Beobachtungen_List
    Inherits ctlBase


#Region "Filterbar"

    ''' <summary>
    ''' Works in two passes over CommandType. The first pass only checks rights and leaves with a
    ''' message if a right is missing. The second pass does the work. A Run of a read statement
    ''' needs SQLSelect. A Run judged an update, and every Check, Uncheck or ToggleCheck, needs
    ''' SQLUpdate. The Finally block restores the cursor on every exit, including the early Exit Sub
    ''' branches inside the Try.
    ''' </summary>
    Private Sub FilterBar_ExecuteSQLCommand(CommandType As FilterBarEx.eCommandType, Command As String) Handles _FilterBar.ExecuteSQLCommand
        Dim ds As DataSet
        Dim iAffected As Integer
        Dim ErrorText As String
        Dim IsUpdateSQL As Boolean = False
        ' Set only after this call has begun its own transaction, so the Catch never rolls back a
        ' transaction opened elsewhere.
        Dim OwnsTransaction As Boolean = False

        Try
            ' Blank or whitespace-only text ends the call without a dialog. A Nothing command
            ' throws on Trim and ends in the Catch error dialog.
            If Command.Trim = "" Then Exit Sub

            Select Case CommandType
                Case FilterBarEx.eCommandType.Run
                    ' The classification only picks which right is required. In the second pass
                    ' every Run command, read or update, goes through GetDataSet.
                    IsUpdateSQL = _App.NetObjects.Access.IsUpdateSQL(Command)
                    If IsUpdateSQL Then
                        If Not _App.User.SQLUpdate Then
                            clsTaskDialog.ZeigeMeldung(, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If
                    Else
                        If Not _App.User.SQLSelect Then
                            clsTaskDialog.ZeigeMeldung(, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If

                    End If
                ' These three command types always require SQLUpdate, whatever the text contains.
                Case FilterBarEx.eCommandType.Check
                    If Not _App.User.SQLUpdate Then
                        clsTaskDialog.ZeigeMeldung(, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                Case FilterBarEx.eCommandType.Uncheck
                    If Not _App.User.SQLUpdate Then
                        clsTaskDialog.ZeigeMeldung(, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                Case FilterBarEx.eCommandType.ToggleCheck
                    If Not _App.User.SQLUpdate Then
                        clsTaskDialog.ZeigeMeldung(, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
            End Select

            ' Reached only when the matching permission check above passed.
            Select Case CommandType
                Case FilterBarEx.eCommandType.Run
                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor
                    ' Runs on the application's shared OLEDB connection and inside whatever
                    ' transaction Database currently holds. A Nothing result counts as failure: it
                    ' shows a message and leaves the grid unchanged.
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Command, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

                    If ds Is Nothing Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        clsTaskDialog.ZeigeMeldung(, "Abfrage fehlgeschlagen", "Bei der Verarbeitung der Abfrage ist ein Fehler aufgetreten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    SetGridOptions(False)
                    ' Inside BeginUpdate/EndUpdate the grid gets the first result table, no frozen
                    ' columns and _ContextMenuSQLList. Attaching that menu is what makes
                    ' GridGroupingControl_ContextMenuOeffnet send later right-clicks to
                    ' MenuSQLListeVorbereiten.
                    With GridGroupingControl
                        .BeginUpdate()
                        .SetDataSource(ds.Tables(0), False, True)
                        .ContextMenuDev = _ContextMenuSQLList
                        .EingefroreneSpalten = 0
                    End With
                    ' Marks the grid as showing an ad-hoc query result instead of the regular
                    ' list.
                    _IsSQLQuery = True
                    ' Tells listeners which kind of list is shown. In Papierkorb filter mode the
                    ' pair is "Papierkorb" and "ClosePapierkorb"; in every other mode it is
                    ' "Liste" and an empty string.
                    Select Case _Beobachtungen.FilterModus
                        Case clsBeobachtungenList.eFilterModus.Papierkorb
                            RaiseEvent ListLoaded("Papierkorb", "ClosePapierkorb")
                        Case Else
                            RaiseEvent ListLoaded("Liste", "")
                    End Select
                    With GridGroupingControl
                        .EndUpdate(True)
                        .Refresh()
                    End With
                    ' Counts all grid rows, not the selection, formatted with thousands separators
                    ' and followed by " Datensätze".
                    SetTrefferText(FormatTausendertrennzeichen(GridGroupingControl.AnzahlZeilen) & " Datensätze")
                    ' Exports of an ad-hoc result always use this fixed file name and sheet name.
                    _ExportFileName = "MBCS_BenutzerSQL"
                    _ExportTabName = "Daten"
                    RefreshShowFilterBar()
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                Case FilterBarEx.eCommandType.Check, FilterBarEx.eCommandType.Uncheck, FilterBarEx.eCommandType.ToggleCheck
                    ' The data-changing path refuses to run while a transaction is open, because
                    ' it must begin its own so that exactly this statement can be committed or
                    ' rolled back.
                    If _App.Database.HasTransaction Then
                        clsTaskDialog.ZeigeMeldung(, "Transaktion bereits aktiv", "Auf Ihrer Datenbankverbindung ist bereits eine Transaktion aktiv." & vbNewLine &
                                                   "Die Ausführung des SQL-Statements ist daher nicht möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    ' Only an explicit Yes continues; any other answer leaves without touching the
                    ' database.
                    If clsTaskDialog.ZeigeMeldung(, "SQL-Ausdruck ausführen?", "Möchten Sie das eingegebene SQL-Statement absetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor
                    ' The transaction is begun before Execute, so the statement's effect can be
                    ' judged by its row count and still be undone. OwnsTransaction is set right
                    ' after, so an exception from Execute is rolled back in the Catch.
                    _App.Database.BeginTransaction()
                    OwnsTransaction = True
                    iAffected = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, Command, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    ' The affected-row count picks the outcome. For 0, an info message is shown
                    ' and the transaction rolled back. For 1 or any other count, the user is asked
                    ' whether to commit; only Yes commits, and any other answer rolls back and
                    ' says so. Example: 250 rows gives a message naming 250 Datensätze, and No
                    ' rolls back. Any count other than 0 or 1 takes the plural branch.
                    Select Case iAffected
                        Case 0
                            clsTaskDialog.ZeigeMeldung(, "Keine Datensätze betroffen", "Von dem abgesetzten SQL-Statement sind keine Datensätze betroffen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            _App.Database.RollbackTransaction()
                        Case 1
                            If clsTaskDialog.ZeigeMeldung(, "Transaktion abschließen?", "Von dem abgesetzten SQL-Statement ist 1 Datensatz betroffen." & vbNewLine & vbNewLine &
                                                          "Möchten Sie die Transaktion abschließen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                                _App.Database.RollbackTransaction()
                                clsTaskDialog.ZeigeMeldung(, "Transaktion verworfen", "Die Transaktion wurde verworfen. Es wurden keine Datensätze geändert oder gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Else
                                _App.Database.CommitTransaction()
                                clsTaskDialog.ZeigeMeldung(, "SQL-Ausdruck ausgeführt", "Das angegebene SQL-Statement wurde erfolgreich durchgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            End If
                        Case Else
                            If clsTaskDialog.ZeigeMeldung(, "Transaktion abschließen?", "Von dem abgesetzten SQL-Statement sind " & FormatTausendertrennzeichen(iAffected) & " Datensätze betroffen." & vbNewLine & vbNewLine &
                                                          "Möchten Sie die Transaktion abschließen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                                _App.Database.RollbackTransaction()
                                clsTaskDialog.ZeigeMeldung(, "Transaktion verworfen", "Die Transaktion wurde verworfen. Es wurden keine Datensätze geändert oder gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Else
                                _App.Database.CommitTransaction()
                                clsTaskDialog.ZeigeMeldung(, "SQL-Ausdruck ausgeführt", "Das angegebene SQL-Statement wurde erfolgreich durchgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            End If
                    End Select
            End Select
        Catch ex As Exception
            ' The cursor is restored before the modal dialog so it does not stay busy while the
            ' dialog is open. The exception message is passed through TranslateOracleError before
            ' it is shown as the cause.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            ErrorText = _App.NetObjects.Access.TranslateOracleError(ex.Message)
            ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "SQL-Befehl nicht erfolgreich", TaskDialogIcon.Warning, "Bei der Verarbeitung der Abfrage ist ein Fehler aufgetreten." & vbNewLine & vbNewLine &
                         "Ursache: " & vbNewLine & ErrorText, TaskDialogCommonButtons.Ok, "Bitte ändern Sie Ihre Abfrage-Parameter so, dass die Abfrage fehlerfrei ausgeführt werden kann.", &HC8, "", TaskDialogIcon.Information)
            ' Only the transaction begun in this method is rolled back, after the error dialog
            ' has been closed.
            If OwnsTransaction AndAlso _App.Database.HasTransaction Then _App.Database.RollbackTransaction()
        Finally
            ' Runs on every path out of the Try, including each Exit Sub and the Catch.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The filter bar's font is written to AppSettings and stored at once, so it survives a restart
    ''' without a separate save step.
    ''' </summary>
    Private Sub FilterBar_FontChanged(sender As Object, e As EventArgs) Handles _FilterBar.FontChanged
        Optionen.AppSettings.SQLStatementFont_Font = _FilterBar.Font
        Optionen.AppSettings.Store()
    End Sub

    ''' <summary>
    ''' Loading is left to the owner of this control through the event; no statements are stored
    ''' here.
    ''' </summary>
    Private Sub FilterBar_LoadFilterClicked() Handles _FilterBar.LoadFilterClicked
        RaiseEvent SQLStatement_Load()
    End Sub

    Private Sub FilterBar_SaveFilterClicked() Handles _FilterBar.SaveFilterClicked
        ' Without a filter bar nothing is raised; otherwise the owner receives the current
        ' FilterText to save.
        If _FilterBar Is Nothing Then Exit Sub
        RaiseEvent SQLStatement_Save(_FilterBar.FilterText)
    End Sub

    ''' <summary>
    ''' Forwards the clicked syntax entry and its tag unchanged to listeners.
    ''' </summary>
    Private Sub FilterBar_SyntaxClicked(ShortText As String, tag As Object) Handles _FilterBar.SyntaxClicked
        RaiseEvent SQLStatement_SyntaxClicked(ShortText, tag)
    End Sub

    ''' <summary>
    ''' Sets check marks from current state each time before the menu shows. One entry follows the
    ''' SQLStatement_Synatxkorrektur option, one follows IsUseSimpleSyntaxHelp, and exactly one of
    ''' three entries is checked when FontSize is 1, 2 or 3. Entry 100016 is enabled only when the
    ''' current WhereClause is not blank, and 100017 plus separator 100018 appear only when AppType
    ''' is above 200.
    ''' </summary>
    Private Sub ContextMenuFilterBar_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenuFilterBar.BeforePopup
        If _FilterBar Is Nothing Then Exit Sub

        _MenuHelferFilter.HakenSetzen(100002, Optionen.AppSettings.SQLStatement_Synatxkorrektur)
        _MenuHelferFilter.HakenSetzen(100011, IsUseSimpleSyntaxHelp)
        _MenuHelferFilter.HakenSetzen(100012, _FilterBar.FontSize = 1)
        _MenuHelferFilter.HakenSetzen(100013, _FilterBar.FontSize = 2)
        _MenuHelferFilter.HakenSetzen(100014, _FilterBar.FontSize = 3)
        _MenuHelferFilter.Eintrag(100016).Enabled = _Beobachtungen.WhereClause.Trim <> ""

        _MenuHelferFilter.Eintrag(100017).Visible = CInt(Application.Version.AppType) > 200
        _MenuHelferFilter.TrennerZeigen(100018, CInt(Application.Version.AppType) > 200)
    End Sub

#End Region

    ''' <summary>
    ''' Decides by which menu is attached to the grid. After a SQL run it is _ContextMenuSQLList;
    ''' otherwise the full list menu is prepared.
    ''' </summary>
    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        If GridGroupingControl.ContextMenuDev Is _ContextMenuSQLList Then
            MenuSQLListeVorbereiten()
        Else
            MenuListeVorbereiten(e)
        End If
    End Sub

    ''' <summary>
    ''' In Papierkorb mode the grid's own menu is cancelled and _ContextMenuPapierkorb pops up at
    ''' the mouse position instead. In other modes each entry is set from the selection count
    ''' (exactly 1 for single-record actions, above 0 for bulk actions), edition value 1 or other,
    ''' AppType, the ContextMenuItems user options and the admin module exclusions. The exclusions,
    ''' where checked, override the user options.
    ''' </summary>
    Private Sub MenuListeVorbereiten(e As CancelEventArgs)
        If _Beobachtungen.FilterModus = clsBeobachtungenList.eFilterModus.Papierkorb Then
            e.Cancel = True
            _ContextMenuPapierkorb.ShowPopup(GridGroupingControl, GridGroupingControl.PointToClient(MousePosition))
        Else
            _MenuHelfer.Eintrag(200002).Visible = IsShowFilterBar

            _MenuHelfer.TrennerZeigen(200001, IsShowFilterBar)
            Dim Menuitem = _MenuHelfer.Eintrag(200075)
            ' The copy-keys entry needs a GUID_Daten column and the List_IsCopyKeys option. Entry
            ' 200076 is updated only when that entry is visible; otherwise it keeps its previous
            ' visibility.
            Menuitem.Visible = GridGroupingControl.Column_Contains("GUID_Daten") AndAlso Application.Optionen.ContextMenuItems.List_IsCopyKeys
            If Menuitem.Visible Then
                _MenuHelfer.Eintrag(200076).Visible = GridGroupingControl.Column_Contains("GUID_Daten")
            End If
            ' Enabled only when the right-click hit a cell value.
            _MenuHelfer.Eintrag(200003).Enabled = Not (GridGroupingControl.LastContextMenuValue Is Nothing)

            ' Status Piepser verwalten
            Menuitem = _MenuHelfer.Eintrag(200055)
            If Menuitem IsNot Nothing Then
                ' For edition 1, entries 200055 and 200056 exclude each other. The choice depends
                ' on whether the selected ID_FundTyp text equals the number of
                ' enumStandardFundtyp.Sender. Both need exactly one selected row.
                Menuitem.Visible = CInt(_App.Version.AppEdition) = 1 AndAlso SelectedValue("ID_FundTyp") = CInt(enumStandardFundtyp.Sender).ToString
                Menuitem.Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
            End If

            Menuitem = _MenuHelfer.Eintrag(200056)
            If Menuitem IsNot Nothing Then
                Menuitem.Visible = CInt(_App.Version.AppEdition) = 1 AndAlso SelectedValue("ID_FundTyp") <> CInt(enumStandardFundtyp.Sender).ToString
                Menuitem.Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
            End If

            ' Befunde verwalten
            Menuitem = _MenuHelfer.Eintrag(200004)
            If Menuitem IsNot Nothing Then
                ' This entry and the next are shown for every edition except 1.
                Menuitem.Visible = Not CInt(_App.Version.AppEdition) = 1
                Menuitem.Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
            End If

            ' Beobachtungsgruppe zuordnen
            Menuitem = _MenuHelfer.Eintrag(200005)
            If Menuitem IsNot Nothing Then
                Menuitem.Visible = Not CInt(_App.Version.AppEdition) = 1
                ' Needs exactly one selected row whose GUID_Group is not empty.
                Menuitem.Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso SelectedValue("GUID_Group") <> ""
            End If

            ' Beobachtungsmodule anzeigen / ausführen
            Menuitem = _MenuHelfer.Eintrag(200006)
            If Menuitem IsNot Nothing Then
                ' For edition 1 the caption and tooltip are replaced; this method never sets them
                ' back for other editions.
                If CInt(_App.Version.AppEdition) = 1 Then
                    Menuitem.Caption = "Anzeigen"
                    Menuitem.SuperTip = New DevExpress.Utils.SuperToolTip()
                    Menuitem.SuperTip.Items.Add("Im Modul BirdBase anzeigen")
                End If
                ' Needs exactly one selected row whose ID_AddIn is not "0".
                Menuitem.Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso SelectedValue("ID_AddIn") <> "0"
            End If

            ' Visibility of 200006 is decided only for editions other than 1, where the
            ' Erweiterungen exclusion hides it. For edition 1 its visibility is left as it was.
            If Not CInt(_App.Version.AppEdition) = 1 Then
                If _App.Optionen.AdminSettings.ExcludeModul_Erweiterungen Then
                    _MenuHelfer.Eintrag(200006).Visible = False

                Else
                    _MenuHelfer.Eintrag(200006).Visible = True

                End If
            End If

            _MenuHelfer.Eintrag(200007).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200007).Visible = Application.Optionen.ContextMenuItems.List_IsLesezeichen

            ' Hinzufügen, Löschen etc...
            Menuitem = _MenuHelfer.Eintrag(200015)
            If Menuitem IsNot Nothing Then
                Menuitem.Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            End If

            Menuitem = _MenuHelfer.Eintrag(200018)
            If Menuitem IsNot Nothing Then
                Menuitem.Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            End If

            ' Titelblatt & Begleitzettel #212
            _MenuHelfer.Eintrag(200062).Visible = CInt(_App.Version.AppType) > 200
            ' Depends on the grid having any rows at all, not on the selection.
            _MenuHelfer.Eintrag(200062).Enabled = GridGroupingControl.AnzahlZeilen > 0

            ' Shown only while the list is in Modellierung filter mode.
            _MenuHelfer.Eintrag(200079).Visible = FilterModus = clsBeobachtungenList.eFilterModus.Modellierung

            _MenuHelfer.Eintrag(200017).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200016).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1

            _MenuHelfer.Eintrag(200046).Visible = Not CInt(_App.Version.AppEdition) = 1
            _MenuHelfer.Eintrag(200050).Visible = CInt(_App.Version.AppEdition) = 1

            _MenuHelfer.Eintrag(200046).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200050).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0

            _MenuHelfer.Eintrag(200029).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200024).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200025).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200025).Visible = Application.Optionen.ContextMenuItems.List_IsZusatzfelder

            _MenuHelfer.Eintrag(200078).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200078).Visible = Application.Optionen.ContextMenuItems.List_IsWeitereAnzahlfelder

            _MenuHelfer.Eintrag(200031).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200034).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200037).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0

            _MenuHelfer.Eintrag(200043).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            ' The admin exclusion wins: an excluded Bilder und Dokumente module hides the entry
            ' even when List_IsBilderDokumente is set.
            If _App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente Then
                _MenuHelfer.Eintrag(200043).Visible = False
            Else
                _MenuHelfer.Eintrag(200043).Visible = Application.Optionen.ContextMenuItems.List_IsBilderDokumente
            End If

            ' Referenzierungen #569
            _MenuHelfer.Eintrag(200098).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            ' The Referenzierungen entry is always shown. Its sub-entry 200099 appears only when
            ' AppType is exactly 400.
            _MenuHelfer.Eintrag(200098).Visible = True
            Dim Referenzierungen = _MenuHelfer.Eintrag(200098)
            If Referenzierungen IsNot Nothing Then
                _MenuHelfer.Eintrag(200099).Visible = CInt(_App.Version.AppType) = 400
                _MenuHelfer.Eintrag(200100).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
                _MenuHelfer.Eintrag(200101).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            End If

            _MenuHelfer.Eintrag(200051).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200051).Visible = Application.Optionen.ContextMenuItems.List_IsCloud

            '200057 200072
            _MenuHelfer.Eintrag(200057).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200072).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200057).Visible = Not CInt(_App.Version.AppEdition) = 1
            _MenuHelfer.Eintrag(200072).Visible = Not CInt(_App.Version.AppEdition) = 1

            ' Entry 200018 and separator 200022 follow the same condition, so the separator never
            ' shows without the Etikettendruck entry.
            If _App.Optionen.AdminSettings.ExcludeModul_Etikettendruck Then
                _MenuHelfer.Eintrag(200018).Visible = False
                _MenuHelfer.TrennerZeigen(200022, False)
            Else
                _MenuHelfer.Eintrag(200018).Visible = Application.Optionen.ContextMenuItems.List_IsEtikettendruck
                _MenuHelfer.TrennerZeigen(200022, Application.Optionen.ContextMenuItems.List_IsEtikettendruck)
            End If

            If _App.Optionen.AdminSettings.ExcludeModul_Korrekturliste Then
                _MenuHelfer.Eintrag(200082).Visible = False
            Else
                _MenuHelfer.Eintrag(200082).Visible = Application.Optionen.ContextMenuItems.List_IsKorrektureintrag
            End If

            _MenuHelfer.Eintrag(200087).Visible = Application.Optionen.ContextMenuItems.List_IsUmkreissuche

            Menuitem = _MenuHelfer.Eintrag(200064)
            Menuitem.Visible = Application.Optionen.ContextMenuItems.List_IsBerechnungsstatus

            ' The entries and separators that follow appear only for edition 1; 200065 is shown
            ' for every edition.
            _MenuHelfer.Eintrag(200065).Visible = True
            _MenuHelfer.Eintrag(200067).Visible = CInt(_App.Version.AppEdition) = 1
            _MenuHelfer.Eintrag(200066).Visible = CInt(_App.Version.AppEdition) = 1
            _MenuHelfer.Eintrag(200068).Visible = CInt(_App.Version.AppEdition) = 1

            _MenuHelfer.TrennerZeigen(200070, CInt(_App.Version.AppEdition) = 1)
            _MenuHelfer.TrennerZeigen(200071, CInt(_App.Version.AppEdition) = 1)
            _MenuHelfer.Eintrag(200069).Visible = CInt(_App.Version.AppEdition) = 1

            Menuitem = _MenuHelfer.Eintrag(200084)
            Menuitem.Visible = Application.Optionen.ContextMenuItems.List_IsLiteratur

            _MenuHelfer.Eintrag(200083).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200086).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
            _MenuHelfer.Eintrag(200085).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1

            Menuitem = _MenuHelfer.Eintrag(200046)
            _MenuHelfer.Eintrag(200092).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200093).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200095).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
            _MenuHelfer.Eintrag(200094).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0

            ' Hidden only when AppType is exactly 200; every other AppType shows them.
            _MenuHelfer.Eintrag(200092).Visible = CInt(_App.Version.AppType) <> 200
            _MenuHelfer.Eintrag(200093).Visible = CInt(_App.Version.AppType) <> 200

            ' The change-protection entry 200031 can appear only when AppType is 400, item locking
            ' is allowed and the user holds the BeobSperre right. Even then it follows
            ' List_IsAenderungsschutz. In every other case it is hidden, and its sub-entries
            ' 200032 and 200033 are made visible only in the allowed branch.
            Select Case CInt(_App.Version.AppType)
                Case 400
                    If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.BeobSperre, "", "", "") Then
                        _MenuHelfer.Eintrag(200031).Visible = Application.Optionen.ContextMenuItems.List_IsAenderungsschutz

                        Menuitem = _MenuHelfer.Eintrag(200031)
                        If Menuitem IsNot Nothing Then
                            _MenuHelfer.Eintrag(200032).Visible = True
                            _MenuHelfer.Eintrag(200033).Visible = True
                        End If
                    Else
                        _MenuHelfer.Eintrag(200031).Visible = False
                    End If

                Case Else
                    _MenuHelfer.Eintrag(200031).Visible = False
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Ignored until _IsInit is set, so layout changes during setup are not saved. The clamped
    ''' height is what gets saved. The splitter is moved only when it is below the minimum. Example
    ''' where LogicalToDeviceUnits returns its argument unchanged: position 100 moves to 140 and
    ''' "140" is saved; position 500 saves "400" but the splitter stays at 500.
    ''' </summary>
    Private Sub SplitterMain_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitterMain.SplitterPositionChanged
        If Not _IsInit Then Exit Sub

        Dim i As Integer = TeilerBegrenzen(SplitterMain.SplitterPosition)

        If SplitterMain.SplitterPosition < i Then SplitterMain.SplitterPosition = i

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterBottom", CStr(i))
    End Sub

    ''' <summary>
    ''' Keeps a height between 140 and 400 logical units, converted to device pixels so the range
    ''' scales with DPI. Example at 144 DPI: the bounds become 210 and 600, so 180 returns 210 and
    ''' 700 returns 600.
    ''' </summary>
    Private Function TeilerBegrenzen(Hoehe As Integer) As Integer

        Select Case Hoehe
            Case < LogicalToDeviceUnits(140)
                Return LogicalToDeviceUnits(140)
            Case > LogicalToDeviceUnits(400)
                Return LogicalToDeviceUnits(400)
            Case Else
                Return Hoehe
        End Select

    End Function

    ''' <summary>
    ''' The SQL list menu only changes enablement. Copying a value needs a hit cell, and entries
    ''' 200040 and 200061 need at least one row in the result.
    ''' </summary>
    Private Sub MenuSQLListeVorbereiten()

        _MenuHelferSQL.Eintrag(200003).Enabled = Not (GridGroupingControl.LastContextMenuValue Is Nothing)

        _MenuHelferSQL.Eintrag(200040).Enabled = GridGroupingControl.AnzahlZeilen > 0
        _MenuHelferSQL.Eintrag(200061).Enabled = GridGroupingControl.AnzahlZeilen > 0
    End Sub

    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        ' A refresh request from the grid reloads the list through RefreshList instead of
        ' re-running any ad-hoc SQL.
        RefreshList(True, 5, False)
    End Sub

    Private Sub FilterBar_TextFontChanged(Font As Font) Handles _FilterBar.TextFontChanged
        ' The syntax-highlight font is kept in its own setting, apart from the plain filter bar
        ' font, and stored at once.
        Optionen.AppSettings.SQLStatementFontSyntaxHighlight_Font = Font
        Optionen.AppSettings.Store()
    End Sub

    Private Sub FilterBar_GotFocus(sender As Object, e As EventArgs) Handles _FilterBar.GotFocus
        If Not _FilterBar Is Nothing Then
            ' Re-applies the font whenever the filter bar gains focus; without a filter bar
            ' nothing happens.
            _FilterBar.RefreshFont()
        End If
    End Sub

    Private Sub GridGroupingControl_DFBFileLoaded(FileName As String) Handles GridGroupingControl.DFBFileLoaded
        ' Loading a DFB file switches the list to Beobachtungsstatistik mode, with the file name
        ' as the filter argument.
        SetFilter(clsBeobachtungenList.eFilterModus.Beobachtungsstatistik, FileName, "", "", False)
    End Sub

    Private Sub _Beobachtungen_RecordsCountChanged(RecordCount As Integer) Handles _Beobachtungen.RecordCountFinished
        Dim s As String

        ' A count of -1 or below clears the hit text. A count of 0 or more is formatted with
        ' separators, for example 0 gives "0 Treffer", and Land mode uses "Beobachtungen" instead
        ' of "Treffer".
        If RecordCount > -1 Then
            If Beobachtungen.FilterModus = clsBeobachtungenList.eFilterModus.Land Then
                s = FormatTausendertrennzeichen(RecordCount) & " Beobachtungen"
            Else
                s = FormatTausendertrennzeichen(RecordCount) & " Treffer"
            End If
        Else
            s = ""
        End If

        SetTrefferText(s)
    End Sub

    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        ' Forwards the grid's selection change to this control's own listeners.
        RaiseEvent SelectionChanged()
    End Sub

#Region " Dispose "

    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Runs when the control is disposed. The null-conditional call skips _ColSelection when it
        ' was never created.
        _ColSelection?.Dispose()
    End Sub

#End Region

End Class

End Namespace
