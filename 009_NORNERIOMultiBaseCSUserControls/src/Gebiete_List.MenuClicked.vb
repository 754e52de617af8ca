' Dispatches the context-menu and filter-bar commands of the Gebiete_List control from one handler
' that reads the numeric Tag of the clicked ToolStripMenuItem and branches on it. Most list
' commands gather the GUID_Ort values of the selected grid records, normalised through
' FormatGUID_Std, and skip six fixed GUIDs (only three of them for the search, export-marking,
' lock and official-status commands) before passing the list on. The collected GUIDs go either to
' helper methods of the same partial class, such as AddOrtstypen, CopyGeometry, FilesAdd or
' ResetCloudUpload, or out to the host through RaiseEvent, so much of the real work happens in
' subscribers. Some commands share state through _App, such as the named item list
' "OrteUndGebiete" and the export GUID set, while the filter-bar commands act on FilterBar, Orte
' and the stored application settings.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class Gebiete_List
    Inherits UserControl


    ''' <summary>
    ''' Shared Click handler for the menu items; the Tag of the clicked item selects the command.
    ''' Each branch checks its own selection rules, so a command that needs exactly one record
    ''' silently returns when zero or several are selected, and a command that needs at least one
    ''' returns on an empty selection. Branches never fall through into one another, and a numeric
    ''' Tag that matches no Case ends the handler without any action.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Starts as a plain Object so that a sender which is not a ToolStripMenuItem leaves MenuID
        ' holding no Tag value, and the IsNumber test below then decides whether anything runs.
        Dim MenuID = New Object


        ' TryCast yields Nothing instead of throwing when the sender is some other control, which
        ' is why the Tag is only read inside the Nothing check.
        Dim o As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If (Not o Is Nothing) Then
            MenuID = o.Tag
        End If


        ' Guards the CType to Integer below: a missing or non-numeric Tag would otherwise make the
        ' conversion throw, so such clicks end here with no message.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MenuID) = False Then
            Exit Sub
        End If

        ' The Tag is converted once and matched against the cCMenu_ constants; the export branch
        ' further down repeats this conversion to tell its two shared IDs apart.
        Select Case CType(MenuID, Integer)
            ' Adds location types to the selected records: the six fixed GUIDs are skipped, and
            ' every other record must also pass CanEdit before AddOrtstypen sees it.
            Case cCMenu_List_AddOrtstyp
                Dim s As New List(Of String)

                ' Checked before the wait cursor is set, so an empty selection leaves the cursor
                ' unchanged.
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                ' The wait cursor only covers the collection loop; it is reset before AddOrtstypen
                ' runs, so that call shows the default cursor.
                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    ' The six listed GUIDs have empty Case bodies, so a matching record is skipped
                    ' and only the Case Else path collects anything. The comparison is exact and
                    ' case-sensitive against the upper-case literals in this branch. For example,
                    ' with three selected records of which one is a fixed GUID and one fails
                    ' CanEdit, s ends with one entry.
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            ' A row must also pass CanEdit(..., False) before it is collected. CanEdit
                            ' receives the raw cell text, while the list receives the
                            ' FormatGUID_Std form.
                            If CanEdit(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString, False) = True Then
                                s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                            End If
                    End Select
                Next
                ' The cursor is restored before the empty-list test, so exiting on an empty list
                ' does not leave the wait cursor showing.
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                ' Only reached with at least one collected GUID, so AddOrtstypen never gets an
                ' empty list from here.
                AddOrtstypen(s)

            ' Needs at least one selected record; DoSpatialQueryFromSelectedItems takes no
            ' argument, so it reads the grid selection itself rather than a list built here.
            Case cCMenu_List_SpatialQuery

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                DoSpatialQueryFromSelectedItems()

            Case cCMenu_List_CopyValue
                ' Copies the cell value under the context-menu click, not the selection.
                ' Clipboard.SetText throws on an empty string; _ContextMenu_Opening disables this
                ' entry for a blank cell, so it is never reached with one.
                Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            ' Copies the values of the named column for the selection; the column name is the only
            ' thing this branch passes, and CopyFieldValues does the collecting.
            Case cCMenu_List_CopyKeyValues_GUID_Ort

                CopyFieldValues("GUID_Ort")

            ' Same helper as the GUID_Ort copy, keyed on the ID_Ort_FFH_BFN column instead.
            Case cCMenu_List_CopyKeyValues_ID_Ort_FFH_BFN

                CopyFieldValues("ID_Ort_FFH_BFN")

            ' Single-record command: anything other than exactly one selected record ends the
            ' branch, and the six fixed GUIDs are not copied.
            Case cCMenu_List_CopyGeometrie
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                ' Both sides are lower-cased and the value is trimmed, so this match ignores case
                ' and surrounding spaces, unlike the exact-match Select Case blocks in the paste,
                ' clear and Base64 branches.
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        ' Receives the FormatGUID_Std form with its original case, not the
                        ' lower-cased string used only for the comparison.
                        CopyGeometry(GUID_Ort)
                End Select

            ' Pastes a geometry into exactly one selected record that is not one of the six fixed
            ' GUIDs.
            Case cCMenu_List_PasteGeometry
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                ' Exact, case-sensitive comparison with the upper-case literals, with no Trim or
                ' ToLower applied.
                Select Case GUID_Ort
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                    Case Else
                        PasteGeometry(GUID_Ort)
                End Select

            ' Same single-record rule and exact-match exclusion as the paste branch above; only
            ' the target method differs, PasteGeometryWKT instead of PasteGeometry.
            Case cCMenu_List_PasteGeometryWKT
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                    Case Else
                        PasteGeometryWKT(GUID_Ort)
                End Select
            ' Multi-record command: collects every selected GUID except the six fixed ones and
            ' clears their geometries in one ClearGeometrys call.
            Case cCMenu_List_ClearGeometry
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                ' Only reached with a non-empty list, because the Count test above exits first.
                ClearGeometrys(s)
            ' Single-record command with an exact-match exclusion; the selected GUID in
            ' FormatGUID_Std form goes to CopyGeometryBase64String.
            Case cCMenu_List_CopyGeometryBase64String
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                    Case Else
                        CopyGeometryBase64String(GUID_Ort)
                End Select
            ' Single-record copy in WKT form, using the same trimmed, lower-cased comparison as
            ' the plain geometry copy.
            Case cCMenu_List_CopyGeometrieWKT
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        CopyGeometryWKT(GUID_Ort)
                End Select

            ' No selection check happens here, so DeleteSelected has to handle an empty selection
            ' and the fixed GUIDs on its own.
            Case cCMenu_List_DeleteOrt
                DeleteSelected()

            ' Raises EditOrt for exactly one selected record; the host receives the FormatGUID_Std
            ' form, and the six fixed GUIDs never reach the event.
            Case cCMenu_List_EditOrt
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        RaiseEvent EditOrt(GUID_Ort)
                End Select

            ' Sends the selected, non-fixed GUIDs to the host with the Texte edit mode, passing an
            ' empty string, Nothing and False for the remaining EditItems arguments.
            Case cCMenu_List_EditData
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                ' Unlike most branches there is no empty-list test before this call, so a
                ' selection made up only of fixed GUIDs raises EditItems with an empty list.
                RaiseEvent EditItems(s, eEditDataModeOrte.Texte, "", Nothing, False)

            ' Collects the non-fixed selected GUIDs for FilesAdd.
            Case cCMenu_List_EditFilesAdd
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                ' No Count check comes first, so FilesAdd can be called with an empty list when
                ' only fixed GUIDs were selected.
                FilesAdd(s)

            ' Same collection as the FilesAdd branch, handed to FilesSelect; here too no
            ' empty-list test precedes the call.
            Case cCMenu_List_EditFilesSelect
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                FilesSelect(s)

            ' Raises EditOrtstypen for exactly one selected record whose trimmed, lower-cased GUID
            ' is not one of the six fixed values.
            Case cCMenu_List_EditOrtstyp
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        RaiseEvent EditOrtstypen(GUID_Ort)
                End Select
            ' Reload uses no fixed-GUID exclusion: every selected record, the fixed ones included,
            ' goes to EditItems in ReloadItems mode.
            Case cCMenu_List_Reload_Items

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                ' The column test runs after the selection test, so the list is only built when
                ' the grid actually carries a GUID_Ort column; without it the command ends
                ' silently.
                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Exit Sub

                Dim s As New List(Of String)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    ' Only FormatGUID_Std normalisation is applied here; there is no wait cursor
                    ' and no filtering.
                    s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                Next
                RaiseEvent EditItems(s, eEditDataModeOrte.ReloadItems, "", Nothing, False)


            ' Turns the export status on for all selected records, fixed GUIDs included, through
            ' EditItems in Export_aktivieren mode.
            Case cCMenu_List_Change_Export_status_on

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Exit Sub

                Dim s As New List(Of String)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                Next
                RaiseEvent EditItems(s, eEditDataModeOrte.Export_aktivieren, "", Nothing, False)

            ' Mirror of the previous branch, using Export_deaktivieren mode.
            Case cCMenu_List_Change_Export_status_off

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Exit Sub

                Dim s As New List(Of String)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                Next
                RaiseEvent EditItems(s, eEditDataModeOrte.Export_deaktivieren, "", Nothing, False)

            ' Same unfiltered collection as the reload branch, sent with ReloadNewItems mode.
            Case cCMenu_List_Reload_Neue_Beobachtungen

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Exit Sub

                Dim s As New List(Of String)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                Next
                RaiseEvent EditItems(s, eEditDataModeOrte.ReloadNewItems, "", Nothing, False)

            ' Resets the cloud upload state for the whole selection; there is no fixed-GUID
            ' exclusion here either.
            Case cCMenu_List_EditCloud_Reset_Upload

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Exit Sub

                ' A clsGUIDCollection bound to _App takes the place of a List(Of String) in this
                ' branch and the next, and it is handed to ResetCloudUpload.
                Dim GUIDs As New clsGUIDCollection(_App)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    ' The raw cell text is added without FormatGUID_Std, so any normalisation is
                    ' left to clsGUIDCollection.Add.
                    GUIDs.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                Next
                ResetCloudUpload(GUIDs)

            ' Same raw-string collection as the upload reset, passed to ResetCloudDownload.
            Case cCMenu_List_EditCloud_Reset_Download

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Exit Sub

                Dim GUIDs As New clsGUIDCollection(_App)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    GUIDs.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                Next
                ResetCloudDownload(GUIDs)


            ' Adds a grid filter taken from the cell where the context menu was opened, not from
            ' the selected records.
            Case cCMenu_List_SetFilter
                Dim f As String
                ' LastContextMenuColIndex is used as an index into VisibleColumns, so the filter
                ' column is the one that was visible at that position when the menu opened.
                f = Me.GridGroupingControl.TableDescriptor.VisibleColumns(GridGroupingControl.LastContextMenuColIndex).Name
                ' The filter uses the Like operator with the raw cell value. It is added next to
                ' any existing RecordFilters rather than replacing them, so repeated use narrows
                ' the list further.
                GridGroupingControl.TableDescriptor.RecordFilters.Add(f, Syncfusion.Grouping.FilterCompareOperator.Like, GridGroupingControl.LastContextMenuValue)

            ' Starts replacing the geometry of one selected record from a GPX source; the
            ' selection rule and the case-insensitive exclusion match the copy branches.
            Case cCMenu_List_SetGeometrieByGPX
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        ' The event is raised only when CanEdit(GUID_Ort, True) returns True. Otherwise
                        ' the command ends with no message from this code.
                        If CanEdit(GUID_Ort, True) = True Then
                            RaiseEvent SetNewGeometrieByGPX(GUID_Ort)
                        End If
                End Select

            ' Same gate as the GPX branch: one record, not a fixed GUID, and CanEdit(GUID_Ort,
            ' True) must hold before SetNewGeometrieByKML is raised.
            Case cCMenu_List_SetGeometrieByKML
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        If CanEdit(GUID_Ort, True) = True Then
                            RaiseEvent SetNewGeometrieByKML(GUID_Ort)
                        End If
                End Select

            ' Same three conditions, ending in SetNewGeometrieByDigitalisieren.
            Case cCMenu_List_SetGeometrieByDigi
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        If CanEdit(GUID_Ort, True) = True Then
                            RaiseEvent SetNewGeometrieByDigitalisieren(GUID_Ort)
                        End If
                End Select

            ' Same three conditions, ending in SetNewGeometrieByShape.
            Case cCMenu_List_SetGeometrieByShape
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                Select Case GUID_Ort.Trim.ToLower
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".ToLower          'Region
                    Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".ToLower          'Nation
                    Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}".ToLower      'Bundesland
                    Case "{83F70756-78E4-478B-BCB7-15B37E126527}".ToLower      'Kreis
                    Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".ToLower      'Gemeinde
                    Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".ToLower      'Schutzgebiet
                    Case Else
                        If CanEdit(GUID_Ort, True) = True Then
                            RaiseEvent SetNewGeometrieByShape(GUID_Ort)
                        End If
                End Select

            ' Shows one selected record on the map; this branch applies no fixed-GUID exclusion,
            ' so the six fixed GUIDs can be passed as well.
            Case cCMenu_List_ShowInMap
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                RaiseEvent ShowInMap(GUID_Ort)
            ' Single-record command that also has no fixed-GUID exclusion.
            Case cCMenu_List_ShowInTree
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                ' Unlike ShowInMap, the value skips FormatGUID_Std and is only trimmed and
                ' lower-cased, so ShowInTree subscribers get a lower-case raw GUID string.
                Dim GUID_Ort As String = GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString.Trim.ToLower
                RaiseEvent ShowInTree(GUID_Ort)

            ' Raises ExportGPXFile with the non-fixed selected GUIDs, and only when at least one
            ' remains.
            Case cCMenu_List_ExportGPXFile
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                RaiseEvent ExportGPXFile(s)

            ' Same collection and empty-list rule as the GPX export, raising ExportKMLFile
            ' instead.
            Case cCMenu_List_ExportKMLFile
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                RaiseEvent ExportKMLFile(s)

            ' Passes the selection through the shared _App.NetObjects.ListOfItems store instead of
            ' an argument: the list named "OrteUndGebiete" is refilled here, and the event carries
            ' only that name.
            Case cCMenu_List_ShowInGmapMap

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                ' Cleared before refilling, so entries from an earlier call do not mix with this
                ' selection.
                _App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            ' Each non-fixed GUID is stored in FormatGUID_Std form under the list
                            ' name.
                            _App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                ' Because the list was already cleared, an exit here leaves "OrteUndGebiete" empty
                ' for any later reader.
                If _App.NetObjects.ListOfItems.ListItems("OrteUndGebiete").Count = 0 Then Exit Sub
                ' Subscribers have to read the items back from ListOfItems under this name.
                RaiseEvent ShowInGmapMap("OrteUndGebiete")

            ' Like ShowInGmapMap, but each selected location is first expanded to its child
            ' locations through GetAllChildOrte before the shared list is filled.
            Case cCMenu_List_ShowInGMapMapWithChilds
                Dim s As New List(Of String)
                Dim Item As String

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor


                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                ' This exit comes before any ClearItems call, so the earlier contents of
                ' "OrteUndGebiete" stay in place, unlike the exit path of the previous branch; the
                ' cursor is reset here because no later reset is reached.
                If s.Count = 0 Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                '2019-03-22
                s = GetAllChildOrte(s, True)


                ' Cleared only after the expansion, and then refilled from the expanded list s.
                _App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")
                For Each Item In s
                    _App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", Item)
                Next
                Me.Cursor = Cursors.Default
                RaiseEvent ShowInGmapMap("OrteUndGebiete")


            ' Raises ExportFiles with the non-fixed selected GUIDs, and only when at least one
            ' remains.
            Case cCMenu_List_ExportFiles
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                RaiseEvent ExportFiles(s)

            ' One branch serves two menu IDs because both exports need the same GUID list and the
            ' same field list from GetShapeFieldList.
            Case cCMenu_List_ExportGeopackage, cCMenu_List_ExportShapefile
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"          'Nation
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}"      'Kreis
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"      'Schutzgebiet
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                ' MenuID is converted a second time to choose the event; any ID other than
                ' ExportGeopackage that reaches this branch raises ExportShapeFile.
                Select Case CType(MenuID, Integer)
                    Case cCMenu_List_ExportGeopackage
                        RaiseEvent ExportGeoPackage(s, GetShapeFieldList(s))
                    Case Else
                        RaiseEvent ExportShapeFile(s, GetShapeFieldList(s))
                End Select
            ' The observation search excludes only three of the six fixed GUIDs, the ones
            ' commented Region, Bundesland and Gemeinde. A selected record with the GUID commented
            ' Nation, Kreis or Schutzgebiet is therefore passed on here, although the geometry and
            ' edit commands skip it.
            Case cCMenu_List_SearchBeobachtungen
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub

                RaiseEvent SearchBeobachtungen(s)

            ' Same three-value exclusion as the plain search, followed by expansion to child
            ' locations before the event is raised.
            Case cCMenu_List_SearchBeobachtungenWithChilds
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                ' This empty test runs before GetAllChildOrte, so the expansion only starts when
                ' at least one location survived the filter.
                If s.Count = 0 Then Exit Sub

                '2019-03-22
                s = GetAllChildOrte(s, True)


                RaiseEvent SearchBeobachtungen(s)

            ' Exports the whole grid, not just the selection; the save dialog suggests the file
            ' name OrteUndGebiete.xlsx and reads and stores its last folder under the key
            ' LastExportXLSX.
            Case cCMenu_List_ExportExcel
                Dim f As String = _App.ShowSaveFileDialog("Daten speichern", cRegistryName, "LastExportXLSX", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods", 1, ".xlsx", "OrteUndGebiete.xlsx")

                ' The success message only appears when ExportToXLSX returns True; a False result
                ' ends the branch with no message from this code.
                If GridGroupingControl.ExportToXLSX(f, "Orte und Gebiete") = True Then
                    MessageBox.Show("Die Liste wurde erfolgreich gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            ' Marks the selected locations for export in the application-wide set held by _App,
            ' using the same three-value exclusion as the search commands.
            Case cCMenu_List_AddForExport
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                ' The set lives in _App rather than in this control, so the change is visible to
                ' other code that reads it.
                _App.Add_GUID_Orte_Export(s)
                ' Refresh repaints the grid after the change, so any display that depends on the
                ' export set shows the new state.
                Me.GridGroupingControl.Refresh()

            ' Like AddForExport, but the filtered list is replaced by the result of
            ' GetAllChildOrte before it is added.
            Case cCMenu_List_AddForExportWithChilds
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                ' This runs only after the empty-list exit, so child expansion never starts from
                ' an empty list.
                s = GetAllChildOrte(s, True)
                _App.Add_GUID_Orte_Export(s)
                Me.GridGroupingControl.Refresh()

            ' Removes the selected, filtered locations from the _App export set and then repaints
            ' the grid.
            Case cCMenu_List_RemoveForExport
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                _App.Remove_GUID_Orte_Export(s)
                Me.GridGroupingControl.Refresh()

            ' Removal counterpart of AddForExportWithChilds: child locations of the selection are
            ' removed as well.
            Case cCMenu_List_RemoveForExportWithChilds
                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub
                ' The expanded list replaces s, so the removal covers the selected locations
                ' together with everything GetAllChildOrte returns for them.
                s = GetAllChildOrte(s, True)

                _App.Remove_GUID_Orte_Export(s)
                Me.GridGroupingControl.Refresh()


            ' Empties the whole export set regardless of the selection, then repaints the grid.
            Case cCMenu_List_ClearForExport
                _App.Clear_GUID_Orte_Export()
                Me.GridGroupingControl.Refresh()


            ' Turns off the change lock for the selected locations after a rights check and a
            ' confirmation prompt.
            Case cCMenu_List_AenderungsschutzAus
                Dim Meldung As String = ""
                ' Both conditions must hold: AllowLockItems in UserRights and the eEditLockStatus
                ' right of the user. The check comes before the selection test, so a user without
                ' rights sees the message even when nothing is selected.
                If _App.UserRights.AllowLockItems = False OrElse _App.User.HasRights(eUserRights.eEditLockStatus, "", Meldung, "") = False Then
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des Änderungsschutzes.")
                    Exit Sub
                End If


                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub


                ' Only turning the lock off asks for confirmation; answering No ends the command
                ' without raising SetLockStatus.
                If MessageBox.Show("Möchten Sie den Änderungsschutz für die markierten Orte wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    RaiseEvent SetLockStatus(s, False)
                End If


            ' Turns the change lock on under the same rights check; unlike the off branch, no
            ' confirmation is asked before SetLockStatus(s, True) is raised.
            Case cCMenu_List_AenderungsschutzEin
                Dim Meldung As String = ""
                If _App.UserRights.AllowLockItems = False OrElse _App.User.HasRights(eUserRights.eEditLockStatus, "", Meldung, "") = False Then
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des Änderungsschutzes.")
                    Exit Sub
                End If


                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub

                RaiseEvent SetLockStatus(s, True)


            ' Removes the official status from the selected locations; the rights rule differs
            ' from the lock commands in that it tests UserRights.ID_Owner instead of
            ' AllowLockItems.
            Case cCMenu_List_OffiziellAus
                Dim Meldung As String = ""
                ' An ID_Owner of zero or less refuses the command on its own, before HasRights is
                ' consulted.
                If _App.UserRights.ID_Owner <= 0 OrElse _App.User.HasRights(eUserRights.eEditOffiziellStatus, "", Meldung, "") = False Then
                    MessageBox.Show("Sie besitzen keine Rechte zum Entfernen des offiziellen Status.")
                    Exit Sub
                End If


                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub

                RaiseEvent SetOffiziellStatus(s, False)

            ' Sets the official status under the same ID_Owner and eEditOffiziellStatus check as
            ' the removal branch, with no confirmation prompt.
            Case cCMenu_List_OffiziellEin
                Dim Meldung As String = ""
                If _App.UserRights.ID_Owner <= 0 OrElse _App.User.HasRights(eUserRights.eEditOffiziellStatus, "", Meldung, "") = False Then
                    MessageBox.Show("Sie besitzen keine Rechte zum setzen des offiziellen Status.")
                    Exit Sub
                End If

                Dim s As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"          'Region
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"      'Bundesland
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"      'Gemeinde
                        Case Else
                            s.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Next
                Me.Cursor = Cursors.Default
                If s.Count = 0 Then Exit Sub

                RaiseEvent SetOffiziellStatus(s, True)


            ' Resets the filter bar to the bare keyword text "WHERE " rather than to an empty
            ' string.
            Case cCMenu_FilterBar_ClearFilter
                FilterBar.FilterText = "WHERE "
            ' The three font-size commands only set FilterBar.FontSize to one of its eFontSize
            ' values.
            Case cCMenu_FilterBar_FontSize_Small
                FilterBar.FontSize = Standard.Controls.FilterBar.eFontSize.Small
            Case cCMenu_FilterBar_FontSize_Medium
                FilterBar.FontSize = Standard.Controls.FilterBar.eFontSize.Medium
            Case cCMenu_FilterBar_FontSize_Large
                FilterBar.FontSize = Standard.Controls.FilterBar.eFontSize.Large

            ' Counts the records matched by the active filter and reports the number in a message
            ' box.
            Case cCMenu_FilterBar_CountItems
                Dim txt As String
                Dim i As Int32

                ' ClearCount runs before RecordsAll, so the count is fetched again instead of
                ' reusing an earlier result.
                Orte.ClearCount()
                i = Orte.RecordsAll(15)
                ' -1 stands for a count that could not be obtained and 0 for no hits. With 1 the
                ' singular text is shown; any other value, for example 2500, takes the Else path
                ' and is formatted by FormatTausendertrennzeichen.
                Select Case i
                    Case -1
                        txt = "Die Trefferanzahl konnte nicht ermittelt werden."
                    Case 0
                        txt = "Diese Abfrage liefert keine Treffer."
                    Case 1
                        txt = "Vom aktiven Filter ist" & vbNewLine & vbNewLine & "1" & vbNewLine & vbNewLine & "Ort betroffen."
                    Case Else
                        txt = "Vom aktiven Filter sind" & vbNewLine & vbNewLine & FormatTausendertrennzeichen(i) & vbNewLine & vbNewLine & "Orte betroffen."
                End Select

                MessageBox.Show(txt, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                '2015-06-28
            Case cCMenu_FilterBar_ShowLastSQLStatement
                ' Shows the last executed query text of Orte in a read-only dialog, or a warning
                ' when that text is blank after Trim.
                Dim Str As String = Orte.LastQueryString
                Dim frm As Standard.Components.Forms.frmInputExt

                If Str.Trim = "" Then
                    MessageBox.Show("Es wurde bisher kein SQL-Statement ausgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' The dialog shows the SQL text as its value, and the With block sets size and
                    ' display options before ShowDialog blocks until it is closed.
                    frm = New Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "Zuletzt ausgeführtes SQL-Statement:", Str)
                    With frm
                        .Size = New System.Drawing.Size(800, 600)
                        .IsReadOnly = True
                        .IsSelectOnShow = False
                        .IsShowCaption = True
                        .ShowDialog()
                    End With
                End If

            ' Loading, saving and listing SQL statements are left to event subscribers; only the
            ' save command passes data, the current FilterBar text.
            Case cCMenu_FilterBar_LoadSQLStatement
                RaiseEvent SQLStatement_Load()

            Case cCMenu_FilterBar_SaveSQLStatement
                '2013-07-25
                RaiseEvent SQLStatement_Save(Me.FilterBar.FilterText)

            ' Raised with no arguments, like the load event.
            Case cCMenu_FilterBar_ShowSQLStatements
                RaiseEvent SQLStatement_Show()

            ' Flips the stored syntax-correction setting and saves the options at once with Store,
            ' so the new value persists.
            Case cCMenu_FilterBar_SyntaxCheck
                _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = Not (_App.Optionen.AppSettings.SQLStatement_Synatxkorrektur)
                _App.Optionen.AppSettings.Store()
                ' RefreshDesign runs after the setting changes so the control picks up the new
                ' value.
                Me.RefreshDesign()

            ' Delegates to ResetFilter of this control; unlike the ClearFilter command, this
            ' branch does not set FilterBar.FilterText itself.
            Case cCMenu_FilterBar_ResetFilter
                Me.ResetFilter()

            ' These recognised IDs do nothing in this handler. Numeric Tags that match no Case
            ' also end without any action.
            ' set aside: no such menu command in this version: Case cCMenu_List_Daten_eigene_Dateien_exportieren

            ' set aside: no such menu command in this version: Case cCMenu_List_Daten_exportieren, cCMenu_List_Daten_exportieren2, cCMenu_List_Daten_Vollständigkeit_exportieren, cCMenu_List_Daten_exelistiert_exportieren

            ' set aside: no such menu command in this version: Case cCMenu_List_Edit_Unlisted
            ' set aside: no such menu command in this version: Case cCMenu_List_Edit2
            ' set aside: no such menu command in this version: Case cCMenu_List_RemoveAndEdit
            ' set aside: no such menu command in this version: Case cCMenu_List_Daten_Beobachtungen_hinzufügen
            ' set aside: no such menu command in this version: Case cCMenu_List_Daten_Beobachtungen_und_Kindorte_hinzufügen
            ' set aside: no such menu command in this version: Case cCMenu_List_AddOrtAsShapefile
            ' set aside: no such menu command in this version: Case cCMenu_List_AddShapeAsItem
            ' set aside: no such menu command in this version: Case cCMenu_List_DeleteShapeInDB
            ' set aside: no such menu command in this version: Case cCMenu_List_ExportShapefile2
            ' set aside: no such menu command in this version: Case cCMenu_List_DownloadAllFilesForLink
            ' set aside: no such menu command in this version: Case cCMenu_List_LoadGeometriesToMap
            ' set aside: no such menu command in this version: Case cCMenu_List_ShowInMap2
            ' set aside: no such menu command in this version: Case cCMenu_List_RemoveFromMap
            ' set aside: no such menu command in this version: Case cCMenu_List_Copy_Row
            ' set aside: no such menu command in this version: Case cCMenu_List_Import_Shape_to_all_child_items
            ' set aside: no such menu command in this version: Case cCMenu_List_Change_Orgine_ID
            ' set aside: no such menu command in this version: Case cCMenu_List_Export.ComposeAllFilesExport
            ' set aside: no such menu command in this version: Case cCMenu_List_Export.WFS

        End Select
    End Sub


End Class
