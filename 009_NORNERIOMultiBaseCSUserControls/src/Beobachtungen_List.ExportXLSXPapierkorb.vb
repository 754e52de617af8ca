' Acts on the Beobachtungen grid's selected records: it builds a buffered spatial query around
' their WGS84 points, exports the bound data table to a spreadsheet, refreshes ring-number data,
' and restores or permanently deletes items shown in the trash filter. The selection handlers
' share one flow: leave quietly when nothing is selected or a key column is missing, check the
' user's rights, show a wait cursor or progress form, work through the selection, then call
' RefreshList(True, 5). The last search radius, the last export path and the column list are read
' and written through Get34uFormSetting/Save34uFormSetting under cRegistryName. DeleteSelected
' decides by FilterModus whether to delete permanently here or hand deletion to the host through
' the DeleteItems event.
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NetTopologySuite.Geometries

Partial Public Class Beobachtungen_List
	Inherits System.Windows.Forms.UserControl

#Region " Fenster vergrößern, um alle Daten einzugeben "
	''' <summary>
	''' Collects the distinct coordinates of the selected rows and asks for a radius in metres. It
	''' buffers each point, adds the buffers to a fresh clsSpatialQuery_Daten filter table, runs the
	''' database filter and switches the list to SpatialQuery mode.
	''' </summary>
	Public Sub DoSpatialQueryFromSelectedItems()
		Dim lX As Double
		Dim lY As Double
		Dim oCoord As Coordinate
		Dim oList As New List(Of Coordinate)
		Dim oInput As Standard.Components.Forms.frmInput
		Dim iBuffer As Integer
		Dim oDaten As clsSpatialQuery_Daten
		Dim oGeom As NetTopologySuite.Geometries.Geometry

		If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
		' Both coordinate columns are required because the points are built only from xWGS84 and
		' yWGS84.
		If GridGroupingControl.TableDescriptor.Columns.Contains("xWGS84") = False Then Exit Sub
		If GridGroupingControl.TableDescriptor.Columns.Contains("yWGS84") = False Then Exit Sub

		For iRow = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
			' -999 is the fallback passed in here; a row where either value comes back as -999 is
			' skipped just below.
			lX = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords.Item(iRow).Record.GetData.Item("xWGS84"), -999)
			lY = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords.Item(iRow).Record.GetData.Item("yWGS84"), -999)
			If lX = -999 Then Continue For
			If lY = -999 Then Continue For
			oCoord = New Coordinate(lX, lY)
			' NetTopologySuite coordinates compare equal on X and Y, so three selected rows at the
			' same spot give only one buffer.
			If oList.Contains(oCoord) Then Continue For
			oList.Add(oCoord)
		Next

		' Starts at 0 so that a non-numeric entry leaves it at 0 and the check after the dialog
		' ends the method.
		iBuffer = 0
		oInput = New Standard.Components.Forms.frmInput
		With oInput
			.Type = Standard.Controls.Eingabe.eType.Textbox
			.ClearItems()
			.AddItem(100, "100")
			.AddItem(250, "250")
			.AddItem(500, "500")
			.AddItem(1000, "1000")
			.AddItem(5000, "5000")
			' Digits only and at most 5 characters, so a typed radius ranges from 0 to 99999; the
			' five added items are presets.
			.AllowedChars = "0123456789"
			.MaxLength = 5
			.Title = _App.Version.AppTitle
			.HeaderText = "Suchradius (in Metern):"
			.IsHeaderVisible = True
			' Prefills the last radius that was used, or 1000 if none has been stored.
			.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSpatialQueryBuffer", CStr(1000))
			If .ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
			If Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Value) Then
				iBuffer = .Value
			End If
		End With

		' A radius of 0, typed or left over from non-numeric input, ends here without saving it or
		' querying.
		If iBuffer = 0 Then Exit Sub

		' Stored only after a usable non-zero radius, so the next call offers it as the default.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSpatialQueryBuffer", CStr(iBuffer))

		oDaten = New clsSpatialQuery_Daten(_App)
		' Cleared before this selection's buffers are added.
		oDaten.ClearFilterTable()

		For Each oCoord In oList
			oGeom = _App.NetObjects.CreatePoint(oCoord)
			' 4326 is the EPSG code for WGS84, matching the columns the points were read from; the
			' radius in metres is passed along with it.
			_App.NetObjects.GISFunctions.BufferGeometry(oGeom, 4326, iBuffer)
			If oGeom Is Nothing Then Continue For
			oDaten.AddGeometry(oGeom, 4326)
		Next

		oDaten.Filter_Database()
		' The filter value "1" is passed with the SpatialQuery mode once Filter_Database has run.
		SetFilter(clsBeobachtungenList.eFilterModus.SpatialQuery, "1")
	End Sub
#End Region
	''' <summary>
	''' Puts the place's geometry on the clipboard as text, which for a NetTopologySuite geometry is
	''' its WKT form; nothing happens when the lookup returns Nothing.
	''' </summary>
	Private Sub CopyGeometryWKT(ByVal GUID_Ort As String)
		Dim oGeometry As Geometry

		oGeometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)
		If oGeometry Is Nothing Then Exit Sub

		Clipboard.SetText(oGeometry.ToString)
	End Sub
	''' <summary>
	''' Builds one set of normalized place GUIDs: the inputs themselves when IncludeOrte is set,
	''' their children, the GUIDs returned by the parent lookup, and the children of those. The
	''' HashSet keeps each GUID once after FormatGUID_Std, so overlapping lookups add no duplicates.
	''' On an error the user is told, and whatever was gathered up to then is returned.
	''' </summary>
	Private Function GetAllChildOrte(ByVal GUIDs_Ort As List(Of String), ByVal IncludeOrte As Boolean, ByVal IncludeDisabled As Boolean) As List(Of String)
		Dim oListGUID As List(Of String)
		Dim oGUIDsAdded As New HashSet(Of String)
		Dim oTmpList As List(Of String)
		Dim oTmpGUIDs As New List(Of String)

		Try
			' Waitcursor! -------------------------------------------------------------------------------------------------------------
			Me.UseWaitCursor = True
			Me.Cursor = Cursors.WaitCursor
			' Waitcursor! -------------------------------------------------------------------------------------------------------------
			RaiseEvent ShowWaitBar("Orte werden zusammengestellt... Bitte warten...")
			' Lets the wait bar paint before the lookups block the UI thread.
			System.Windows.Forms.Application.DoEvents()

			If IncludeOrte = True Then
				For Each sGUID_Ort As String In GUIDs_Ort
					oGUIDsAdded.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort))
				Next
			End If

			' Unterorte hinzufügen
			oTmpGUIDs.Clear()
			For Each sGUID_Ort As String In GUIDs_Ort
				oTmpGUIDs.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort))
			Next
			oTmpList = _App.NetObjects.Functions.GetChildOrteList(oTmpGUIDs, Me.Application, "", IncludeDisabled, False)
			For Each sGUID_Ort As String In oTmpList
				oGUIDsAdded.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort))
			Next

			oTmpGUIDs.Clear()
			For Each sGUID_Ort As String In GUIDs_Ort
				oTmpGUIDs.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort))
			Next

			' Parent Orte
			oTmpList = _App.NetObjects.Functions.GetChildParentsOrteList(GUIDs_Ort, _App, "", IncludeDisabled, False, True)
			For Each sGUID_Ort As String In oTmpList
				oGUIDsAdded.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort))
			Next

			' Children of every GUID from the parent lookup are added as well, not only children
			' of the input places.
			oTmpGUIDs = _App.NetObjects.Functions.GetChildOrteList(oTmpList, Me.Application, "", IncludeDisabled, False)
			For Each sGUID_Ort As String In oTmpGUIDs
				oGUIDsAdded.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort))
			Next

			oListGUID = New List(Of String)(oGUIDsAdded)

			Return oListGUID
		Catch oEx As Exception
			MessageBox.Show("Die Orte konnten nicht vollständig zusammengestellt werden." & vbCrLf & oEx.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			' Returns the partial set instead of Nothing, so callers always get a list.
			oListGUID = New List(Of String)(oGUIDsAdded)
			Return oListGUID
		Finally
			' Waitcursor! -------------------------------------------------------------------------------------------------------------
			Me.UseWaitCursor = False
			' Runs on both return paths, so the cursor and the wait bar are always reset.
			Me.Cursor = Cursors.Default
			' Waitcursor! -------------------------------------------------------------------------------------------------------------
			RaiseEvent CloseWaitBar()
			System.Windows.Forms.Application.DoEvents()
		End Try
	End Function
#Region " Excel Export "
	''' <summary>
	''' Needs the eExportData right. With no FileName it asks for one and remembers the choice. An
	''' existing file at the target is deleted first; if it is still there afterwards, for example
	''' because it is locked, the export is reported as failed and no data is written.
	''' </summary>
	Public Sub ExportXLSX(Optional ByVal FileName As String = "")
		Dim oSFD As SaveFileDialog
		Dim oColNames As New List(Of String)
		Dim sTmp As String

		' Berechtigung prüfen
		sTmp = ""
		' sTmp starts empty; if it is still blank after a failed check, the generic message is
		' shown instead.
		If Me.Application.User.HasRights(clsEnums.eUserRights.eExportData, , sTmp) = False Then
			If sTmp.Trim = "" Then sTmp = "Sie besitzen keine Berechtigung für diese Aktion."
			MessageBox.Show(sTmp, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		If _ExportTabName.Trim = "" Then _ExportTabName = "Beobachtungen"
		If FileName.Trim = "" Then
			oSFD = New SaveFileDialog
			With oSFD
				.Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|" &
				  "OpenDocument Spreadsheet (*.ods)|*.ods"
				.FilterIndex = 1
				.DefaultExt = "*.xlsx"
				' The variable briefly holds the last exported file, and only its folder is used
				' as the start folder.
				FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", "")
				If FileName <> "" Then
					Dim oFI As IO.FileInfo
					oFI = New IO.FileInfo(FileName)
					FileName = oFI.DirectoryName
				End If
				.InitialDirectory = FileName
				' The suggested name always ends in .xlsx, even if the user then picks the ODS
				' filter.
				.FileName = Me._ExportFileName & ".xlsx"
				.Title = "Daten als Microsoft Excel-Datei speichern"
				.CheckPathExists = True
				.RestoreDirectory = True
				If .ShowDialog() <> DialogResult.OK Then Exit Sub
				FileName = .FileName
				If FileName = "" Then Exit Sub
			End With
			' Only a path chosen in the dialog is remembered; a path passed in by the caller is
			' not stored.
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", FileName)
		End If

		Cursor.Current = Cursors.WaitCursor

		Try
			' Only IOException is caught here; other exceptions from the delete leave the method.
			If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
		Catch oEx As IO.IOException
			' The file is still in use; the check below reports it.
		End Try

		If IO.File.Exists(FileName) Then
			Cursor.Current = Cursors.Default
			MessageBox.Show("Die Daten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Else
			' Einstellungen setzen
			oColNames.Add("X")
			oColNames.Add("Y")
			oColNames.Add("xWGS84")
			oColNames.Add("yWGS84")
			For Each oCDesc As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns
				' The list starts with the four coordinate columns and then gets each grid column
				' that is not visible and not already listed.
				If GridGroupingControl.TableDescriptor.VisibleColumns.Contains(oCDesc.Name) = False And oColNames.Contains(oCDesc.Name) = False Then
					oColNames.Add(oCDesc.Name)
				End If
			Next

			' The grid's DataSource is cast to DataTable and passed whole, together with the tab
			' name and the column list.
			_App.NetObjects.Access.DataTableToExcelFile(CType(GridGroupingControl.DataSource, DataTable), FileName, _ExportTabName, oColNames)

			Cursor.Current = Cursors.Default
			MessageBox.Show("Die Daten wurden exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub
#End Region
	''' <summary>
	''' Removes a column from the stored pipe-separated column list, which defaults to
	''' Beobachtungen.StdFields. Matching ignores case and surrounding spaces, and blank entries are
	''' dropped while rebuilding. For example, stored "Datum| Art |Anzahl" with "art" becomes
	''' "Datum|Anzahl". It saves and refreshes only when a match was found, but returns True in
	''' every case.
	''' </summary>
	Public Function RemoveColumn(ByVal ColumnName As String) As Boolean
		Dim sTmp As String
		Dim oSB As New Text.StringBuilder
		Dim oList() As String
		Dim bOK As Boolean

		bOK = False
		' Joins the standard fields with "|" to form the default passed to the registry read.
		For Each sTmp In Beobachtungen.StdFields
			If oSB.ToString = "" Then
				oSB.Append(sTmp.ToString.Trim)
			Else
				oSB.Append("|" & sTmp.ToString.Trim)
			End If
		Next

		sTmp = _App.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Columns", oSB.ToString)
		oSB.Clear()
		oList = sTmp.Split("|")
		For Each sTmp In oList
			If sTmp.Trim = "" Then
				' Nix
			ElseIf sTmp.Trim.ToLower = ColumnName.Trim.ToLower Then
				bOK = True
			Else
				If oSB.ToString = "" Then
					oSB.Append(sTmp.ToString.Trim)
				Else
					oSB.Append("|" & sTmp.ToString.Trim)
				End If
			End If
		Next

		' Without a match nothing is written, so the stored list keeps its original spacing and
		' blank entries.
		If bOK = True Then
			_App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Columns", oSB.ToString)
			RefreshList(False, 5)
		End If

		Return True
	End Function
#Region " Liste anzeigen "
	Public Sub ShowContextMenu(ByVal X As Integer, Y As Integer)
		' The coordinates are used unchanged for the menu position.
		_ContextMenu.Show(New System.Drawing.Point(X, Y))
	End Sub
#End Region

#Region " Worker Function für Birdbase "
	''' <summary>
	''' Needs the eEdit right. For each selected record it loads the ring number by GUID_Daten, then
	''' sets it on oData and updates the correction data. A ring number already handled, judged by
	''' its text, is skipped, so three selected rows where two share a ring give two updates and
	''' three progress steps.
	''' </summary>
	Private Sub DoWork_UpdateZusatzData()
		Dim oData As clsBirdBaseBeobachtungen = Nothing
		Dim oRingnummer As clsBirdBaseRingnummer = Nothing
		Dim sRingNummern As List(Of String)
		Dim sGUID As String
		Dim iCount As Integer
		Dim oFrm As Standard.Components.Forms.frmProgress

		Dim sTmp As String
		sTmp = ""
		If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
		If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") = False Then Exit Sub

		If Me.Application.User.HasRights(clsEnums.eUserRights.eEdit, , sTmp) = False Then
			If sTmp.Trim = "" Then sTmp = "Sie besitzen keine Berechtigung für diese Aktion."
			MessageBox.Show(sTmp, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		oData = New clsBirdBaseBeobachtungen(_App)
		oRingnummer = New clsBirdBaseRingnummer(_App)
		sRingNummern = New List(Of String)

		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor
		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		_App.BusyStart("DoWorkBirdBase")

		oFrm = New Standard.Components.Forms.frmProgress(False)
		With oFrm
			.AllowCancel = True
			.Title = _App.Version.AppTitle
			.MinValue = 0
			.MaxValue = GridGroupingControl.Table.SelectedRecords.Count
			.Value = 0
			.Increment = 1
			.InfoText = "Datenpflege wird durchgeführt... Bitte warten..."
			.Show(_App.System.MainWindow)
			.Refresh()
		End With

		For iRow As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
			' On "No" the flag is reset and work goes on; on "Yes" the loop ends and the rows done
			' so far stay changed.
			If oFrm.IsCancelClicked = True Then
				If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
					' Abbrechen gewünscht
					If Not oFrm Is Nothing Then
						oFrm.CloseProgress()
					End If
					Exit For
				Else
					oFrm.IsCancelClicked = False
				End If
			End If
			sGUID = GridGroupingControl.Table.SelectedRecords.Item(iRow).Record.GetData.Item("GUID_Daten").ToString
			' Records whose ring number cannot be loaded only advance the progress bar.
			If oRingnummer.SetDataFromGUID_Daten(sGUID) = False Then
				oFrm.PerformStep()
				Continue For
			End If

			If sRingNummern.Contains(oRingnummer.RingnummerText(False, False)) Then
				oFrm.PerformStep()
				Continue For
			End If

			oData.SetNewRingnummer(oRingnummer, True, , True)
			oData.UpdateKorrekturData(False)
			sRingNummern.Add(oRingnummer.RingnummerText(False, False))

			If Not oFrm Is Nothing Then
				oFrm.PerformStep()
			End If

			' Counts only updated records: iCount reaches 21, passes the test and resets, so the
			' UI is pumped once per 21 updates.
			iCount += 1
			If iCount > 20 Then
				iCount = 0
				System.Windows.Forms.Application.DoEvents()
			End If
		Next


		If Not oFrm Is Nothing Then
			oFrm.CloseProgress()
		End If
		oFrm = Nothing

		' The list is refreshed whether the loop finished or was cancelled.
		RefreshList(True, 5)

		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default
		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		_App.BusyEnd("DoWorkBirdBase")
	End Sub
#End Region

#Region " Papierkorb "
	''' <summary>
	''' Takes the selection out of the trash by clearing Flag_Trash and storing each observation.
	''' The rights check is all or nothing: if CanEdit fails for any selected record, nothing is
	''' restored.
	''' </summary>
	Public Sub PapierkorbRestoreSelected()
		Dim sTmp As String = ""
		Dim oColl As New List(Of String)
		Dim bOK As Boolean
		Dim oBeob As clsBeobachtung
		Dim oFrm As Standard.Components.Forms.frmProgress

		If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
		If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") = False Then Exit Sub

		If Me.Application.User.HasRights(clsEnums.eUserRights.eEdit, , sTmp) = False Then
			If sTmp.Trim = "" Then sTmp = "Sie besitzen keine Berechtigung für diese Aktion."
			MessageBox.Show(sTmp, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		bOK = True
		For iRow = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
			' Rechte überprüfen
			If CanEdit(GridGroupingControl.Table.SelectedRecords.Item(iRow).Record.GetData.Item("GUID_Daten").ToString) = True Then
				oColl.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords.Item(iRow).Record.GetData.Item("GUID_Daten").ToString))
			Else
				bOK = False
			End If
		Next

		If bOK = False Then
			MessageBox.Show("Sie besitzen keine Berechtigung eine oder alle der ausgewählten Beobachtungen zu bearbeiten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor
		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		_App.BusyStart("PapierkorbRestore")
		oFrm = New Standard.Components.Forms.frmProgress(False)
		With oFrm
			.AllowCancel = True
			.Title = _App.Version.AppTitle
			.MinValue = 0
			' Because any failed check stops earlier, this count equals the number of selected
			' records.
			.MaxValue = oColl.Count
			.Value = 0
			.Increment = 1
			.InfoText = "Beobachtungen werden wiederhergestellt... Bitte warten..."
			.Show(_App.System.MainWindow)
			.Refresh()
		End With

		For Each sGUID_Daten In oColl
			If oFrm.IsCancelClicked = True Then
				If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
					' Abbrechen gewünscht
					If Not oFrm Is Nothing Then
						oFrm.CloseProgress()
					End If
					Exit For
				Else
					oFrm.IsCancelClicked = False
				End If
			End If
			' Each observation is loaded by its normalized GUID, so every stored change happens
			' one record at a time; a cancel leaves the ones already stored restored.
			oBeob = New clsBeobachtung(_App, sGUID_Daten)
			oBeob.Flag_Trash = False
			oBeob.Store(True)

			If Not oFrm Is Nothing Then
				oFrm.PerformStep()
			End If
		Next

		If Not oFrm Is Nothing Then
			oFrm.CloseProgress()
		End If
		oFrm = Nothing

		RefreshList(True, 5)

		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default
		' Waitcursor! -------------------------------------------------------------------------------------------------------------
		_App.BusyEnd("PapierkorbRestore")
	End Sub
	''' <summary>
	''' Permanently deletes the selected trash items after an eDelete check, a CanDelete check on
	''' each record and a confirmation. If any record fails CanDelete, nothing is deleted.
	''' </summary>
	Private Sub PapierkorbDeleteSelectedInt()
		Dim sTmp As String
		Dim oColl As New List(Of String)
		Dim bOK As Boolean

		sTmp = ""
		If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
		If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") = False Then Exit Sub

		If Me.Application.User.HasRights(clsEnums.eUserRights.eDelete, , sTmp) = False Then
			If sTmp.Trim = "" Then sTmp = "Sie besitzen keine Berechtigung für diese Aktion."
			MessageBox.Show(sTmp, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		bOK = True
		For iRow As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
			' Rechte überprüfen
			If CanDelete(GridGroupingControl.Table.SelectedRecords.Item(iRow).Record.GetData.Item("GUID_Daten").ToString) = True Then
				oColl.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords.Item(iRow).Record.GetData.Item("GUID_Daten").ToString))
			Else
				bOK = False
			End If
		Next

		If bOK = False Then
			MessageBox.Show("Sie besitzen keine Berechtigung eine oder alle der ausgewählten Beobachtungen zu löschen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		' Only the wording differs: singular for one observation, plural for more.
		If oColl.Count = 1 Then
			If MessageBox.Show("Möchten Sie die ausgewählte Beobachtung endgültig löschen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
				Exit Sub
			End If
		Else
			If MessageBox.Show("Möchten Sie die ausgewählten Beobachtungen endgültig löschen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
				Exit Sub
			End If
		End If

		' Gets the normalized GUIDs collected above, and the list is refreshed afterwards.
		PapierkorbDeleteBeobachtungen(oColl)
		RefreshList(True, 5)
	End Sub
#End Region
	''' <summary>
	''' In trash mode the items are deleted permanently here; in every other mode deletion is left
	''' to whoever handles DeleteItems.
	''' </summary>
	Public Sub DeleteSelected()
		If FilterModus = clsBeobachtungenList.eFilterModus.Papierkorb Then
			PapierkorbDeleteSelectedInt()
		Else
			RaiseEvent DeleteItems()
		End If
	End Sub
	''' <summary>
	''' Scans all records, not only the selected ones, in order with GUID_Equal, and returns the
	''' index of the first match or -1.
	''' </summary>
	Public Function GetRowIndex(ByVal GUID_Daten As String) As Integer
		For iRow As Integer = 0 To GridGroupingControl.Table.Records.Count - 1
			If Standard.Components.clsGlobalFunctions.GUID_Equal(GridGroupingControl.Table.Records.Item(iRow).Item("GUID_Daten").ToString, GUID_Daten) = True Then
				Return iRow
			End If
		Next

		Return -1
	End Function
	''' <summary>
	''' Removes the matching row from the grid's records and returns True even when no row matched.
	''' </summary>
	Public Function DeleteItem(ByVal GUID_Daten As String) As Boolean
		Dim iIndex As Integer

		iIndex = GetRowIndex(GUID_Daten)
		If iIndex > -1 Then
			GridGroupingControl.Table.Records.Delete(GridGroupingControl.Table.Records.Item(iIndex))
		End If

		Return True
	End Function
	''' <summary>
	''' Passes the GUID list on unchanged to the AddToEtikettendruck event handlers.
	''' </summary>
	Private Sub AddToEtiketten(ByVal sGUIDs_Daten As List(Of String))
		RaiseEvent AddToEtikettendruck(sGUIDs_Daten)
	End Sub
End Class
