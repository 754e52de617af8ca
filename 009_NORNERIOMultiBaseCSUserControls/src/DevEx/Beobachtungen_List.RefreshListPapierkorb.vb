' Runs bulk actions on the selected rows of the observation grid and reloads the grid from the
' list's dataset. The actions fill in place names from coordinates, restore records from the trash
' and delete them permanently. Each bulk action follows the same order: check that rows are
' selected and that the GUID_Daten column exists, then check user rights. It then sets the wait
' cursor and calls BusyStart with a key, runs a cancellable progress task, calls BusyEnd with the
' same key, and calls RefreshList(True, 5, False). RefreshList saves the selected GUID, the filter
' row and the scroll position before it swaps the dataset, then restores them through
' List_Select_Item. DeleteSelected deletes permanently only in trash mode and otherwise leaves
' deletion to the DeleteItems event handler.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors.Popup

Namespace DevEx

    Partial Public Class Beobachtungen_List
        Inherits ctlBase

        ' Events
#Region "Events"

#End Region

        ' Properties
#Region "Properties"

#End Region

#Region "Funktionen"

        ''' <summary>
        ''' For each selected observation, looks up a place name from its WGS84 coordinates and
        ''' stores it, but only when the record still needs one. Rows that fail CanEdit, that have
        ''' their own non-base location, that already have a place name, or whose coordinates are
        ''' both zero are skipped. Skipped rows still advance the progress bar.
        ''' </summary>
        Private Sub DoWork_UpdateOrtsbezeichnung()

            Dim sMsg As String = ""
            Dim oTask As IProgressTask = Nothing
            Dim sGUIDTemp As String
            Dim oB As clsBeobachtung
            Dim oAPI As New clsMultiBaseCSAPI(_App)
            Dim sOrtsbezeichnung As String
            Dim iPerform As Integer = 0

            ' Without a selection or a GUID_Daten column there is nothing to address, so the
            ' method ends before any rights check or UI change.
            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
            If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

            ' When the rights check fails without giving a reason in sMsg, a generic German text
            ' is shown instead. The method then ends without touching any record.
            If Application.User.HasRights(eUserRights.Edit_Beobachtung, "", sMsg, "") = False Then
                If sMsg.Trim() = "" Then sMsg = "Sie besitzen keine Berechtigung für diese Aktion."
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", sMsg, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The wait cursor and the busy key "DoWorkOrtsbezeichnung" are undone in the Finally
            ' block, so they are reset even when geocoding or storing throws.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("DoWorkOrtsbezeichnung")

            Try

                ' MaxValue equals the selection count because every loop pass, skipped or
                ' processed, calls PerformStep exactly once.
                oTask = NORNERIO.Standard.BaseClasses.ProgressService.Start(New NORNERIO.Standard.BaseClasses.clsProgressInfo() With {.AllowCancel = True, .Title = _App.Version.AppTitle,
                        .MinValue = 0,
                        .MaxValue = GridGroupingControl.AnzahlAusgewaehlt,
                        .Value = 0,
                        .Increment = 1,
                        .InfoText = "Ortsbezeichnung wird ermittelt... Bitte warten...",
                        .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                        })

                For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                    If oTask.IsCancelRequested = True Then Exit For
                    ' NZ turns a null cell into "" before the GUID is brought into standard
                    ' format.
                    sGUIDTemp = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString)
                    If CanEdit(sGUIDTemp, False) = False Then
                        oTask.PerformStep()
                        Continue For
                    End If

                    oB = New clsBeobachtung(_App, sGUIDTemp)
                    ' A record is processed only if GUID_Ort is empty or Flag_Basisort is True.
                    ' For example, a linked location with Flag_Basisort False is skipped, while an
                    ' empty GUID_Ort passes this check.
                    If GUID_Empty(oB.GUID_Ort) = False AndAlso oB.Flag_Basisort = False Then
                        oTask.PerformStep()
                        Continue For
                    End If
                    If oB.Ortsbezeichnung.Trim() <> "" Then
                        oTask.PerformStep()
                        Continue For
                    End If
                    ' The point (0, 0) is treated as "no coordinates", so such rows are never sent
                    ' to the geocoding call.
                    If oB.xWGS84 = 0 AndAlso oB.yWGS84 = 0 Then
                        oTask.PerformStep()
                        Continue For
                    End If

                    ' An empty or whitespace-only result leaves the record unchanged and unsaved.
                    ' A non-empty name is stored trimmed.
                    sOrtsbezeichnung = oAPI.GeocodingPlaces_GetNameFromCoords(oB.xWGS84, oB.yWGS84)
                    If sOrtsbezeichnung.Trim() <> "" Then
                        oB.Ortsbezeichnung = sOrtsbezeichnung.Trim()
                        oB.Store(True)
                    End If

                    oTask.PerformStep()
                    ' iPerform counts only rows that reached geocoding and resets once it exceeds
                    ' 5. DoEvents therefore runs after every sixth geocoded row, which keeps the
                    ' progress dialog responsive.
                    iPerform += 1
                    If iPerform > 5 Then
                        iPerform = 0
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next

                ' The reload also runs after a cancel, so rows stored before the cancel show their
                ' new place name. It is skipped when an exception escapes the loop.
                RefreshList(True, 5, False)

            Finally

                If oTask Is Nothing = False Then oTask.Finish()
                oTask = Nothing

                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                _App.BusyEnd("DoWorkOrtsbezeichnung")

            End Try

        End Sub

        ''' <summary>
        ''' Takes the selected observations out of the trash by clearing Flag_Trash and storing each
        ''' record. The permission check is all-or-nothing: if CanEdit fails for any selected row, a
        ''' warning is shown and no row is restored.
        ''' </summary>
        Public Sub PapierkorbRestoreSelected()

            Dim sMsg As String = ""
            Dim sGUIDs_Daten As New List(Of String)
            Dim oTask As IProgressTask = Nothing
            Dim bCanEdit As Boolean
            Dim oB As clsBeobachtung

            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
            If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

            If Application.User.HasRights(eUserRights.Edit_Beobachtung, "", sMsg, "") = False Then
                If sMsg.Trim() = "" Then sMsg = "Sie besitzen keine Berechtigung für diese Aktion."
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", sMsg, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The GUID list is built first, so the progress maximum matches the number of records
            ' that will actually be written.
            bCanEdit = True
            For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                If CanEdit(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString, False) = True Then
                    sGUIDs_Daten.Add(FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString))
                Else
                    bCanEdit = False
                End If
            Next
            ' Leaving before the wait cursor and BusyStart means there is nothing to undo on this
            ' path.
            If bCanEdit = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung eine oder alle der ausgewählten Beobachtungen zu bearbeiten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("PapierkorbRestore")

            Try

                oTask = ProgressService.Start(New clsProgressInfo() With {.AllowCancel = True, .Title = _App.Version.AppTitle,
                        .MinValue = 0,
                        .MaxValue = sGUIDs_Daten.Count,
                        .Value = 0,
                        .Increment = 1,
                        .InfoText = "Beobachtungen werden wiederhergestellt... Bitte warten...",
                        .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                        })

                ' A cancel stops before the next record. Records already stored stay restored, and
                ' the list is still reloaded afterwards.
                For Each sGUID As String In sGUIDs_Daten
                    If oTask.IsCancelRequested = True Then Exit For
                    oB = New clsBeobachtung(_App, sGUID)
                    oB.Flag_Trash = False
                    oB.Store(True)
                    If oTask Is Nothing Then Continue For
                    oTask.PerformStep()
                Next

                ' Reloading with ReloadDataset True refetches the dataset, so restored rows drop
                ' out of the trash view.
                RefreshList(True, 5, False)

            Finally
                ' Finally pairs with BusyStart("PapierkorbRestore") and resets the cursor on every
                ' path out of the Try block.
                If oTask Is Nothing = False Then oTask.Finish()
                oTask = Nothing

                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                _App.BusyEnd("PapierkorbRestore")
            End Try

        End Sub

        ''' <summary>
        ''' Permanently deletes the selected trash rows after checking rights and asking for
        ''' confirmation. The Delete_Beobachtung right is checked once, then CanDelete per row; one
        ''' failing row aborts the whole action with a warning. The deletion itself runs in
        ''' PapierkorbDeleteBeobachtungen and is followed by a full reload.
        ''' </summary>
        Private Sub PapierkorbDeleteSelectedInt()

            Dim sMsg As String = ""
            Dim sGUIDs_Daten As New List(Of String)
            Dim bCanEdit As Boolean


            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
            If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

            If Application.User.HasRights(eUserRights.Delete_Beobachtung, "", sMsg, "") = False Then
                If sMsg.Trim() = "" Then sMsg = "Sie besitzen keine Berechtigung für diese Aktion."
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", sMsg, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            bCanEdit = True
            For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                If CanDelete(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString, False) = True Then
                    sGUIDs_Daten.Add(FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString))
                Else
                    bCanEdit = False
                End If
            Next
            If bCanEdit = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung eine oder alle der ausgewählten Beobachtungen zu löschen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Only the wording of the confirmation depends on the count, singular for one record
            ' and plural otherwise. Any answer other than Yes ends the method without deleting.
            If sGUIDs_Daten.Count = 1 Then
                If clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung endgültig löschen?", "Möchten Sie die ausgewählte Beobachtung endgültig löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen endgültig löschen?", "Möchten Sie die ausgewählten Beobachtungen endgültig löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End If

            PapierkorbDeleteBeobachtungen(sGUIDs_Daten)
            RefreshList(True, 5, False)

        End Sub

        ''' <summary>
        ''' In trash mode the selection is deleted permanently here. In every other filter mode
        ''' nothing is deleted in this class; the DeleteItems event is raised and its handler does
        ''' the work.
        ''' </summary>
        Public Sub DeleteSelected()
            If FilterModus = eFilterModus.Papierkorb Then
                PapierkorbDeleteSelectedInt()
            Else
                RaiseEvent DeleteItems()
            End If
        End Sub

        ''' <summary>
        ''' Scans every grid row in order and returns the index of the first row whose GUID_Daten
        ''' matches by GUID_Equal, or -1 when no row matches.
        ''' </summary>
        Public Function GetRowIndex(GUID_Daten As String) As Integer

            'Gibt den Index einer bestimmten GUID_Daten zurück. 
            For i As Integer = 0 To GridGroupingControl.AnzahlZeilen - 1
                If GUID_Equal(GridGroupingControl.Wert(i, "GUID_Daten").ToString, GUID_Daten) Then
                    Return i
                End If
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Removes only the grid row, not the stored record. The function returns True whether or
        ''' not a matching row was found.
        ''' </summary>
        Public Function DeleteItem(GUID_Daten As String) As Boolean
            Dim iIndex As Integer = GetRowIndex(GUID_Daten)
            If iIndex > -1 Then GridGroupingControl.ZeileLoeschen(iIndex)
            Return True
        End Function

        ''' <summary>
        ''' Passes the GUID list unchanged to the AddToEtikettendruck event; this class does nothing
        ''' else with it.
        ''' </summary>
        Private Sub AddToEtiketten(sGUIDs_Daten As List(Of String))
            RaiseEvent AddToEtikettendruck(sGUIDs_Daten)

        End Sub

        ''' <summary>
        ''' Deletes each listed observation under a cancellable progress task. There is no Finally
        ''' block, so the cursor reset and BusyEnd are repeated on three paths: cancel, exception
        ''' (rethrown) and normal end. Rows that fail the repeated CanDelete check are skipped
        ''' without counting. Each Delete call that returns False adds one to iErrors, and the total
        ''' is reported only after a normal end.
        ''' </summary>
        Private Sub PapierkorbDeleteBeobachtungen(sGUIDs_Daten As List(Of String))

            Dim oB As clsBeobachtung
            Dim oTask As IProgressTask = Nothing
            Dim iErrors As Integer = 0

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("PapierkorbDeleteBeobachtungen")

            Try

            oTask = ProgressService.Start(New clsProgressInfo() With {.AllowCancel = True, .Title = _App.Version.AppTitle,
                        .MinValue = 0,
                        .MaxValue = sGUIDs_Daten.Count,
                        .Value = 0,
                        .Increment = 1,
                        .InfoText = "Beobachtungen werden gelöscht... Bitte warten...",
                        .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                        })

            For Each sGUID As String In sGUIDs_Daten
                ' On cancel the method returns at once, skipping the error summary. Records
                ' deleted so far stay deleted, and the caller still reloads the list.
                If oTask.IsCancelRequested Then
                    If oTask IsNot Nothing Then oTask.Finish()
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    _App.BusyEnd("PapierkorbDeleteBeobachtungen")
                    Return
                End If
                If CanDelete(sGUID, False) = True Then
                    oB = New clsBeobachtung(_App, sGUID)
                    If oB.Delete(True) = False Then
                        iErrors += 1
                    End If
                End If
                If oTask IsNot Nothing Then oTask.PerformStep()
            Next

            Catch
                ' Cleanup happens before the rethrow so the control is not left in the wait state
                ' when the exception reaches the caller.
                If oTask IsNot Nothing Then oTask.Finish()
                Me.Cursor = Cursors.Default
                Me.UseWaitCursor = False
                _App.BusyEnd("PapierkorbDeleteBeobachtungen")
                Throw
            End Try

            If oTask IsNot Nothing Then oTask.Finish()
            oTask = Nothing

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            _App.BusyEnd("PapierkorbDeleteBeobachtungen")

            ' No message when iErrors is 0. A value of 1 gets the singular text, and any other
            ' count is put into the plural text, e.g. 3 gives "3 Beobachtungen konnten nicht
            ' gelöscht werden…".
            Select Case iErrors
                Case 0
                Case 1
                    Application.ShowMsgBox_Info("Beobachtung nicht gelöscht", "1 Beobachtung konnte nicht gelöscht werden, da Sie keine entsprechenden Reche besitzen.")
                Case Else
                    Application.ShowMsgBox_Info("Beobachtungen nicht gelöscht", iErrors & " Beobachtungen konnten nicht gelöscht werden, da Sie keine entsprechenden Reche besitzen.")
            End Select

        End Sub

        Public Function ZoomToRow(RowIndex As Integer) As Boolean
            Return GridGroupingControl.ZoomToRow(RowIndex)
        End Function

        ''' <summary>
        ''' Switches the list back to normal mode with empty filter arguments and rebuilds the grid.
        ''' The dataset is only reset if _MustReload is set, since ReloadDataset is False here.
        ''' </summary>
        Public Sub ClearFilter()
            With Beobachtungen
                .SetFilter(eFilterModus.Normal, "", False, "", "")
            End With
            RefreshList(False, 5, False)
        End Sub

        ''' <summary>
        ''' Clearing the selection first leaves exactly one selected row. The function always
        ''' returns True.
        ''' </summary>
        Public Function SelectRow(ByVal RowIndex As Integer) As Boolean
            GridGroupingControl.AuswahlLeeren()
            GridGroupingControl.ZeileAuswaehlen(RowIndex, True)
            Return True
        End Function

        ''' <summary>
        ''' IsSetRegistryName decides whether the grid uses cRegistryName or an empty registry name.
        ''' The three date columns get a fixed width of 150 on every call.
        ''' </summary>
        Private Sub SetGridOptions(IsSetRegistryName As Boolean)
            With GridGroupingControl
                ' ##### Anzeige der Listenelemente ######
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                If IsSetRegistryName Then
                    .RegistryName = cRegistryName
                Else
                    .RegistryName = ""
                End If

                .IsUseAlternatingRowColor = Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = Optionen.AppSettings.IsShowGridLines

                .FixedColumnWidths_Set("Date_Create", 150)
                .FixedColumnWidths_Set("Date_Changed", 150)
                .FixedColumnWidths_Set("Date_Insert", 150)

            End With
        End Sub

        Public Sub AddFilterText(FilterText As String)
            If _FilterBar Is Nothing = False Then _FilterBar.AddFilterText(FilterText)
        End Sub

        ''' <summary>
        ''' Rebinds the grid to the current dataset of Beobachtungen while keeping the user's place.
        ''' Selection, filter row and scroll position are saved before the swap and restored
        ''' afterwards. Grid options, grouping, coordinate headers and image lists are also
        ''' reapplied, then the record count is started.
        ''' </summary>
        Public Sub RefreshList(Optional ReloadDataset As Boolean = False, Optional TimeOut4RecordCount As Integer = 5, Optional bCountAllRecords As Boolean = False)

            Dim dTime As DateTime
            Dim r As Integer
            Dim sGUID As String = ""
            Dim SelectedItems As List(Of clsBeobachtungData)
            Dim sFilterZeile As String = ""
            Dim dStart As Date
            Dim iPos As Integer = -1
            Dim iScrollIndex As Integer
            Dim bIsNotReloadAndUseLastQuery As Boolean   'Bestimmt, ob die SQL-Abfrage wieder verwendet wird, also nicht neu erzeugt werden soll.

            SetTrefferText("")

            ' A pending _MustReload forces a full reload even when the caller asked for none.
            If _MustReload = True AndAlso ReloadDataset = False Then ReloadDataset = True

            ' The combo box datasets for event types and stages are refreshed only on a full
            ' reload, so their entries match the new data.
            If ReloadDataset Then
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachtungen_EreignisTypen)
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachtungen_StadienRephase_Beobachtung)
            End If
            dStart = Now()

            SetVisibleFieldsFromRegistry(True)

            ' Visible fields are set before this check, so they are applied even when there is no
            ' database connection and nothing is loaded.
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            ' Only the first selected item's GUID is kept. After the reload at most one row is
            ' selected again.
            If GridGroupingControl.AnzahlAusgewaehlt > 0 Then
                SelectedItems = SelectedListItems
                If SelectedItems Is Nothing = False Then
                    If SelectedItems.Count > 0 Then sGUID = SelectedItems(0).GUID_Daten
                End If
            End If

            ' The filter row text is kept only when it was set in the same filter mode. Switching
            ' modes drops it.
            If _FilterZeileModus.HasValue AndAlso _FilterZeileModus.Value = FilterModus Then
                sFilterZeile = GridGroupingControl.FilterZeile
            End If

            ' The fallback position is the current row's index within the filtered view, clamped
            ' to at least 0. It is used when the saved GUID is no longer present.
            If GridGroupingControl.AktuelleZeile < 0 Then
                iScrollIndex = 0
            Else
                iScrollIndex = Math.Max(0, GridGroupingControl.GefilterteNummerAusZeilennummer(GridGroupingControl.AktuelleZeile))
            End If

            'Eine SQL-Abfrage durchführen
            If ReloadDataset Then
                ' Reset happens only on a full reload. If Beobachtungen then has no dataset, the
                ' grid keeps its previous data.
                Beobachtungen.Reset()
            End If
            If Beobachtungen.Dataset Is Nothing Then
                Exit Sub
            End If

            ' The dataset held by this control is disposed before the new one from Beobachtungen
            ' is taken over.
            If _Dataset Is Nothing = False Then _Dataset.Dispose()
            _Dataset = Nothing
            _Dataset = Beobachtungen.Dataset

            'Dataset liegt immer vor, sonst Exit Sub!
            If _Dataset Is Nothing = False Then
                ' The top row is read before rebinding. It is restored only if the same query was
                ' run again.
                iPos = GridGroupingControl.TopRowIndex

                SetGridOptions(True)

                With GridGroupingControl
                    ' BeginUpdate is paired with EndUpdate(True) further down, so binding,
                    ' grouping and column changes are drawn once.
                    .BeginUpdate()

                    .SetDataSource(_Dataset.Tables(0), False, True)

                    .ContextMenuDev = _ContextMenu

                    .EingefroreneSpalten = _App.Optionen.ViewSettings.FrozenColumns

                    ' In duplicate-suspect mode the grid is grouped by ID_Duplikat, and only if it
                    ' is not grouped that way already. Every other mode removes grouping.
                    Select Case FilterModus
                        Case eFilterModus.Duplikatverdacht
                            If .IstGruppiertNach("ID_Duplikat") = False Then
                                .GruppierenNach("ID_Duplikat", False, False)
                            End If
                        Case Else
                            .GruppierungAufheben()
                    End Select
                End With

                If sFilterZeile <> "" Then
                    GridGroupingControl.FilterZeile = sFilterZeile
                End If
                ' Storing the mode here lets the next reload decide whether the current filter row
                ' text still applies.
                _FilterZeileModus = FilterModus

                _IsSQLQuery = False

                ' The coordinate system is rebuilt only when its EPSG code differs from the view
                ' setting. The X and Y column headers then show its axis labels.
                If _App.NetObjects.CoordSys.EPSG <> _App.Optionen.ViewSettings.EPSG Then
                    _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
                End If
                If GridGroupingControl.Column_Contains("X") = True Then GridGroupingControl.SpalteUeberschrift("X") = _App.NetObjects.CoordSys.LabelX
                If GridGroupingControl.Column_Contains("Y") = True Then GridGroupingControl.SpalteUeberschrift("Y") = _App.NetObjects.CoordSys.LabelY

                ' The first visible field holds the category icons, and both location-name columns
                ' share the list image list.
                _KategorieIconsField = FirstVisibleField
                GridGroupingControl.SpalteBildliste("Ort_Ortsbezeichnung") = _ImageList_Liste
                GridGroupingControl.SpalteBildliste("Ortsbezeichnung") = _ImageList_Liste
                GridGroupingControl.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons

                ' Reselects the saved GUID, or falls back to the saved filtered position when it
                ' is gone.
                List_Select_Item(sGUID, iScrollIndex)

                dTime = Now()
                r = -1

                ' Clearing the flag here means a forced reload happens once, not on every later
                ' call.
                _MustReload = False

                ' Handlers get different arguments for the trash view than for the normal list.
                Select Case Beobachtungen.FilterModus
                    Case MultiBaseCS.BaseClasses.clsBeobachtungenList.eFilterModus.Papierkorb
                        RaiseEvent ListLoaded("Papierkorb", "ClosePapierkorb")
                    Case Else
                        RaiseEvent ListLoaded("Liste", "")
                End Select

                _ExportFileName = "MBCS_Beobachtungen"
                _ExportTabName = "Beobachtungen"

                'Filter aktualisieren, wird hier ausgeführt, weil sich durch PrepareFilter 
                'das Dataset ändert.
                If _App.Optionen.AddInSettings.IsShowModul_BatBase And _FilterBar_HasBatBaseItems = False Then
                    PrepareFilter()
                End If
                If _App.Optionen.AddInSettings.IsShowModul_BatBase = False And _FilterBar_HasBatBaseItems = True Then
                    PrepareFilter()
                End If

                ' The filter is prepared at least once per control, on the first successful load.
                If _IsFilterPrepared = False Then
                    PrepareFilter()
                    _IsFilterPrepared = True
                End If

                RefreshShowFilterBar()

                ' The query string is trimmed and compared in upper case with the previous one.
                ' When it matches, the old top row is restored; otherwise the grid scrolls to the
                ' current row after EndUpdate.
                bIsNotReloadAndUseLastQuery = (Beobachtungen.LastQueryString.Trim().ToUpper() = _LastUsedQuery)

                If bIsNotReloadAndUseLastQuery Then
                    GridGroupingControl.TopRowIndex = iPos
                End If
                _LastUsedQuery = Beobachtungen.LastQueryString.Trim().ToUpper()


                GridGroupingControl.EndUpdate(True)
                If bIsNotReloadAndUseLastQuery = False AndAlso GridGroupingControl.AktuelleZeile >= 0 Then GridGroupingControl.ZuZeileScrollen(GridGroupingControl.AktuelleZeile)

                Me.GridGroupingControl.Refresh()

                ' DoEvents lets the grid paint before the record count is started.
                System.Windows.Forms.Application.DoEvents()

                'Anzahlabfrage starten.
                Me.Beobachtungen.RecordCountStart()
            End If

        End Sub

        ''' <summary>
        ''' Invalidates this control and, if it exists, the filter bar before asking the filter bar
        ''' to refresh itself.
        ''' </summary>
        Public Sub RefreshWindow()
            Me.Invalidate()
            If _FilterBar Is Nothing = False Then
                _FilterBar.Invalidate()
                _FilterBar.RefreshWindow()
            End If
        End Sub

        ''' <summary>
        ''' Shows or hides the SQL filter panel and creates the filter bar the first time it is
        ''' needed. The splitter position is taken from the "SplitterBottom" registry setting. Any
        ''' error is wrapped in a new exception, and a wait bar raised here is closed in Finally.
        ''' </summary>
        Public Shadows Sub RefreshDesign()

            Dim iGrRemember As Integer
            Dim sByUser As String
            Dim bIsWaitBarShown As Boolean = False

            Try
                If _App Is Nothing Then Exit Sub

                ' With the SQL filter hidden, only Panel1 is shown, and the filter bar is neither
                ' created nor changed.
                If Me.IsShowSQLFilter = False Then
                    SplitterMain.PanelVisibility = SplitPanelVisibility.Panel1
                    Exit Sub
                End If

                ' The filter bar is created only once. Later calls only reposition the splitter
                ' and update the header title.
                If _FilterBar Is Nothing Then
                    RaiseEvent ShowWaitBar("Benutzerdefinierter SQL-Filter wird geladen...")
                    bIsWaitBarShown = True

                    _FilterBar = New FilterBarEx
                    SplitterMain.Panel2.Controls.Add(_FilterBar)
                    With _FilterBar
                        .Dock = DockStyle.Fill
                        .HeaderDescription = " "
                        .HeaderTitle = "Benutzerdefinierter SQL-Filter"
                        .HeaderIcon = Nothing
                        .IsSyntaxCorrection = _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur
                    End With

                    ' InitEditControl and PrepareFilter run after the bar is added to the panel
                    ' and configured.
                    InitEditControl()
                    PrepareFilter()
                    If _ContextMenuFilterBar Is Nothing = False Then
                        _FilterBar.ContextMenuHeaderDev = _ContextMenuFilterBar
                    End If
                End If

                With SplitterMain
                    sByUser = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, Beobachtungen_List.cRegistryName, "SplitterBottom", "")
                    ' A numeric setting such as "300" is used as is. Anything else falls back to
                    ' 140 logical units converted to device units, e.g. 210 at 150 % scaling.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sByUser) Then
                        iGrRemember = CInt(sByUser)
                    Else
                        iGrRemember = LogicalToDeviceUnits(140)
                    End If
                    ' The minimum size of Panel2 is always 140 logical units, regardless of the
                    ' stored position, which is passed through TeilerBegrenzen.
                    .Panel2.MinSize = LogicalToDeviceUnits(140)
                    .SplitterPosition = TeilerBegrenzen(iGrRemember)
                    .PanelVisibility = SplitPanelVisibility.Both
                End With
                ' The header title is rewritten on every call, so it follows later changes to the
                ' syntax-correction option.
                If _FilterBar Is Nothing = False Then
                    If Optionen.AppSettings.SQLStatement_Synatxkorrektur = True Then
                        _FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter (Automatische Syntaxkorrektur aktiv)"
                    Else
                        _FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter"

                    End If
                End If
            Catch ex As Exception

                Throw New Exception("Das Design der Liste konnte nicht erfolgreich aktualisiert werden.", ex)

            Finally
                If bIsWaitBarShown Then RaiseEvent CloseWaitBar()

            End Try
        End Sub

        ''' <summary>
        ''' Selects the row whose GUID_Daten matches, searching all rows in order. If no row matches
        ''' or the GUID is blank, it selects the row at Ersatzposition within the filtered view
        ''' instead. The fallback is clamped to the range 0 to filtered count - 1 and mapped back to
        ''' a row number. For example, Ersatzposition 12 with 5 filtered rows selects filtered row
        ''' 4.
        ''' </summary>
        Public Sub List_Select_Item(GUID_Daten As String, Optional Ersatzposition As Integer = 0)

            Dim iIndex As Integer
            Dim bIsSelected As Boolean = False

            ' An empty grid has nothing to select, so BeginUpdate is not called.
            If NumRows = 0 Then Exit Sub

            With GridGroupingControl
                .BeginUpdate()

                'Falls vorhandener Wert ausgewählt werden soll: Entsprechende Zeile aktivieren!
                If GUID_Daten.Trim <> "" Then
                    For iIndex = 0 To GridGroupingControl.AnzahlZeilen - 1
                        If GUID_Equal(NZ(GridGroupingControl.Wert(iIndex, "GUID_Daten"), "").ToString, GUID_Daten) Then
                            .ZeileAuswaehlen(iIndex, False)
                            bIsSelected = True
                            Exit For
                        End If
                    Next
                End If

                ' With no filtered rows the clamp gives -1. A row is selected only when the mapped
                ' row number is 0 or greater.
                If bIsSelected = False Then

                    iIndex = Math.Min(Math.Max(Ersatzposition, 0), GridGroupingControl.AnzahlZeilenGefiltert - 1)
                    iIndex = GridGroupingControl.ZeilennummerAusGefilterter(iIndex)
                    If iIndex >= 0 Then .ZeileAuswaehlen(iIndex, False)
                End If

                .EndUpdate(True)
            End With
        End Sub

#End Region

    End Class
End Namespace
