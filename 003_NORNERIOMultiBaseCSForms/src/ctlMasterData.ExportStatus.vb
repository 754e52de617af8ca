' Bulk actions of the master-data grid control: exporting the grid or its selected geographic
' items to XML, shapefile, spreadsheet and PDF; resetting cloud flags; locking, unlocking and
' marking records as official; viewing and resetting import worker items; and keeping export
' marks. Most methods take key values from the caller, check the master-data Type and user rights,
' then hand the work to Data, _App, _App.NetObjects or GridGroupingEx. Methods that change records
' then refresh the grid with UpdateItem per key, GridGroupingEx.Refresh or direct cell writes. The
' shapefile export and the worker reset build comma-separated IN lists in a StringBuilder and run
' them in batches sized by _App.Database.MaxQueryLength.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries

Partial Public Class ctlMasterData
	Inherits System.Windows.Forms.UserControl

#Region "Export"

	''' <summary>
	''' The default file name is the master-data file name plus ".xml". FileName is passed to the
	''' grid unchanged. DoEvents lets pending window messages be processed before the export and
	''' before each message box. If the export fails and the grid reports no error text, the method
	''' returns False without showing anything.
	''' </summary>
	Public Function ExportToXML(Optional ByVal FileName As String = "") As Boolean
		' XML-Datei exportieren
		Dim pSheetName As String = _Data.MasterDataFileName

		System.Windows.Forms.Application.DoEvents()

		If GridGroupingEx.ExportToXML(FileName, _Data.MasterDataName, pSheetName & ".xml") = True Then
			System.Windows.Forms.Application.DoEvents()
			MessageBox.Show("Die XML-Datei wurde erfolgreich exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		Else
			If GridGroupingEx.LastErrorMessage.Trim <> "" Then
				System.Windows.Forms.Application.DoEvents()
				MessageBox.Show("Die XML-Datei konnte nicht exportiert werden:" & vbNewLine & vbNewLine & GridGroupingEx.LastErrorMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
			Return False
		End If
	End Function

	''' <summary>
	''' Writes the geometries of the selected grid rows to a shapefile. Each selected
	''' ID_GeographicItem is looked up in tblGeographicItems, and its WKT becomes one feature
	''' carrying name, group text and group ID. Returns False on cancel, on an existing file that
	''' cannot be removed, or when no file exists after saving.
	''' </summary>
	Public Function ExportToSHP(Optional ByVal FileName As String = "") As Boolean
		Dim pFeatureSet As FeatureSet
		Dim pWKT_Feld As String
		Dim pBezeichnungstext As String
		Dim pGruppe As Integer
		Dim pBezeichnungsgruppe As String
		Dim pID_GeographicItem As Integer
		Dim pItemList_SQL As New Text.StringBuilder
		Dim pGeometry As Geometry
		Dim pFeature As Feature

		If FileName.Trim = "" Then
			Dim pDlg As New SaveFileDialog
			With pDlg
				.Filter = "ESRI-Shape-Dateien (*.shp)|*.shp"
				.FilterIndex = 1

				' The last shapefile path is stored per grid RegistryType, so each kind of grid
				' remembers its own export location.
				FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportSHP_" & GridGroupingEx.RegistryType, "")

				If FileName.Trim <> "" Then
					.InitialDirectory = IO.Path.GetDirectoryName(FileName)
					.FileName = IO.Path.GetFileName(FileName)
				End If

				' A non-empty master-data file name replaces the remembered file name but keeps
				' the remembered directory as the start folder.
				If _Data.MasterDataFileName.Trim <> "" Then .FileName = _Data.MasterDataFileName

				.Title = "Stammdaten exportieren"
				.CheckPathExists = True
				.RestoreDirectory = True
				.DefaultExt = "*.shp"

				If .ShowDialog(Me) <> DialogResult.OK Then Return False

				FileName = .FileName

				If FileName = "" Then Return False
				' The path is saved only after the user confirms a non-empty file name.
				_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportSHP_" & GridGroupingEx.RegistryType, FileName)
			End With
		End If

		If FileName.Trim = "" Then Return False

		If IO.File.Exists(FileName) = True Then
			' An existing shapefile is deleted through the GIS helper, not File.Delete. The second
			' existence check below catches a delete that did not succeed.
			_App.NetObjects.GISFunctions.DeleteShapeFile_Ex(FileName)
		End If

		If IO.File.Exists(FileName) = True Then
			Application.ShowMsgBox_Error("Die Shape-Datei ist bereits vorhanden und konnte nicht überschrieben werden.")
			Return False
		End If

		pFeatureSet = New FeatureSet
		With pFeatureSet
			' Attribute table schema: name and group text as strings, group ID as Int32. These
			' match the values set on each feature further down.
			.DataTable.Columns.Add("Bezeichnung", System.Type.GetType("System.String"))
			.DataTable.Columns.Add("Gruppe", System.Type.GetType("System.String"))
			.DataTable.Columns.Add("ID_Gruppe", System.Type.GetType("System.Int32"))

			' Feature events stay suspended while all features are added and are resumed only
			' after the loop.
			.Features.SuspendEvents()

			System.Windows.Forms.Application.DoEvents()

			For i As Integer = 0 To GridGroupingEx.Table.SelectedRecords.Count - 1
				' NZ turns a missing ID into 0, and such rows add nothing to the IN list.
				pID_GeographicItem = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingEx.Table.SelectedRecords(i).Record.GetData.Item("ID_GeographicItem"), 0)

				If pID_GeographicItem <> 0 Then
					If pItemList_SQL.Length > 0 Then pItemList_SQL.Append(",")

					pItemList_SQL.Append(pID_GeographicItem)
				End If

					' Runs the query when the list text grows past MaxQueryLength or at the last
					' selected row. For example, if the limit were 20 and the list read
					' "1001,1002,1003,1004,1005" (24 characters), that batch is loaded and the
					' builder cleared. The last index then flushes whatever remains. An empty list
					' never triggers a query.
					If pItemList_SQL.Length > 0 AndAlso (pItemList_SQL.Length > _App.Database.MaxQueryLength OrElse i = GridGroupingEx.Table.SelectedRecords.Count - 1) Then
						' Daten laden und zu Shapefile-Objekt hinzufügen
						Dim pDataSet As System.Data.DataSet
						' The LEFT OUTER JOIN keeps items whose group has no tblUserRefList entry.
						' Their ItemValue is null, and NZ turns it into an empty group text.
						pDataSet = Application.Database.GetDataset("SELECT tblGeographicItems.*, tblUserRefList.ItemValue" &
																   " FROM tblGeographicItems LEFT OUTER JOIN tblUserRefList ON tblGeographicItems.ID_GeographicItemGroup=tblUserRefList.ID_URef" &
																   " WHERE ID_GeographicItem IN (" & pItemList_SQL.ToString & ")")

						For Each pDataRow As DataRow In pDataSet.Tables(0).Rows
							pWKT_Feld = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(pDataRow("WKT"), "")
							pBezeichnungstext = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(pDataRow("GeographicItem"), "").ToString.Trim
							pGruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(pDataRow("ID_GeographicItemGroup"), 0)
							pBezeichnungsgruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(pDataRow("ItemValue"), "").ToString.Trim

							' A row becomes a feature only if it has WKT text, a non-blank name
							' and a non-zero group. Any other row is dropped silently.
							If pWKT_Feld.Trim = "" Then Continue For
							If pBezeichnungstext = "" Then Continue For
							If pGruppe = 0 Then Continue For

							pGeometry = _App.NetObjects.GISFunctions.WKTToGeometry(pWKT_Feld)
							pFeature = .AddFeature(pGeometry)

							With pFeature
								.DataRow("Bezeichnung") = pBezeichnungstext
								.DataRow("Gruppe") = pBezeichnungsgruppe
								.DataRow("ID_Gruppe") = pGruppe
							End With
						Next

						' Clearing the builder starts the next batch, so no ID is queried twice.
						pItemList_SQL.Clear()
					End If
			Next

			.Features.ResumeEvents()

			' True lets SaveAs overwrite. Success is judged only by whether the file exists
			' afterwards.
			.SaveAs(FileName, True)
		End With

		If IO.File.Exists(FileName) = False Then
			Application.ShowMsgBox_Error("Die Shape-Datei konnte nicht exportiert werden.")
			Return False
		End If

		' Projektions-Datei schreiben, siehe https://epsg.io/4326
		Application.NetObjects.CoordSys.FromEPSG(4326)
		' The coordinate system is set from EPSG code 4326 before the .prj file is written next to
		' the shapefile.
		Application.NetObjects.CoordSys.WritePRJFile(FileName)

		Return True
	End Function

	''' <summary>
	''' Asks for a target file, then exports through GridGroupingEx.ExportToXLSX. The master-data
	''' file name serves as the sheet name, and the outcome is reported in a message box.
	''' </summary>
	Public Sub ExportToXLS()
		Dim pDlg As New SaveFileDialog
		Dim pFileName As String

		With pDlg
			.Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
			.FilterIndex = 1
			.DefaultExt = "*.xlsx"

			' The remembered path only sets the start directory. The file name taken from it is
			' replaced a few lines later.
			pFileName = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportXLSXFile", "")

			If pFileName.Trim <> "" Then
				.InitialDirectory = IO.Path.GetDirectoryName(pFileName)
				.FileName = IO.Path.GetFileName(pFileName)
			End If

			.FileName = _Data.MasterDataFileName & ".xlsx"
			.Title = "Daten exportieren"
			.CheckPathExists = True
			.RestoreDirectory = True

			' Cancelling or confirming an empty name ends the method without any message.
			If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
			pFileName = .FileName
			If pFileName = "" Then Exit Sub
		End With

		If GridGroupingEx.ExportToXLSX(pFileName, _Data.MasterDataFileName) = True Then
			MessageBox.Show("Die Daten wurden erfolgreich exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			MessageBox.Show("Die Daten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If
	End Sub

	''' <summary>
	''' Works like ExportToXML with ".pdf" as the default name, but without DoEvents calls.
	''' </summary>
	Public Function ExportToPDF(Optional ByVal FileName As String = "") As Boolean
		' PDF-Datei exportieren
		Dim pSheetName As String = _Data.MasterDataFileName

		If GridGroupingEx.ExportToPDF(FileName, pSheetName & ".pdf") = True Then
			MessageBox.Show("Die PDF-Datei wurde erfolgreich exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		Else
			If GridGroupingEx.LastErrorMessage.Trim <> "" Then
				MessageBox.Show("Die PDF-Datei konnte nicht exportiert werden:" & vbNewLine & vbNewLine & GridGroupingEx.LastErrorMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
			Return False
		End If
	End Function

#End Region

	''' <summary>
	''' Only observer, origin, collection and atlas data support cloud resets. For any other Type
	''' the method returns False before touching data. KeyValuesINSQL is passed through unchanged.
	''' </summary>
	Public Function ResetCloudUpload(ByVal KeyValuesINSQL As String) As Boolean
		Select Case Type
			Case eMasterData.Beobachter, eMasterData.Herkunft, eMasterData.Sammlung, eMasterData.Atlas
			Case Else
				Return False
		End Select

		Return Data.ResetCloudUpload(KeyValuesINSQL)
	End Function

	''' <summary>
	''' Same type gate as ResetCloudUpload, here for the download flag.
	''' </summary>
	Public Function ResetCloudDownload(ByVal KeyValuesINSQL As String) As Boolean
		Select Case Type
			Case eMasterData.Beobachter, eMasterData.Herkunft, eMasterData.Sammlung, eMasterData.Atlas
			Case Else
				Return False
		End Select

		Return Data.ResetCloudDownload(KeyValuesINSQL)
	End Function

	''' <summary>
	''' Requires both the lock-items right and the edit right, and supports only observer and origin
	''' data. Locking goes through a dialog. Unlocking removes the locks directly through LockItems.
	''' Either way every key's row is reloaded afterwards.
	''' </summary>
	Public Function SetLockStatus(ByVal KeyValuesList As List(Of String), ByVal NewLockStatus As Boolean) As Boolean
		' Status prüfen
		If _App.UserRights.AllowLockItems = False Then Return False
		If _App.User.HasRights(eUserRights.eEdit, "", "", "") = False Then Return False

		Select Case Type
			Case eMasterData.Beobachter, eMasterData.Herkunft
			Case Else
				Return False
		End Select

		' The wait cursor stays on until the dialog opens (lock) or the rows are reloaded
		' (unlock).
		Cursor.Current = Cursors.WaitCursor

		If NewLockStatus = True Then
			If _EditLockStatus Is Nothing Then
				' The lock dialog is created once and kept in _EditLockStatus, so later calls
				' reuse the same form.
				_EditLockStatus = New frmEditLockStatus
				_EditLockStatus.Application = _App
			End If

			Select Case Type
				Case eMasterData.Beobachter
					_EditLockStatus.ID_Entity = eLockEntity.Beobachter
				Case eMasterData.Herkunft
					_EditLockStatus.ID_Entity = eLockEntity.Herkunft
			End Select

			' The reused dialog still holds GUIDs from the previous call. Clearing them first
			' keeps it to the current keys.
			_EditLockStatus.GUIDs_Clear()

			For Each pID_Item As String In KeyValuesList
				_EditLockStatus.GUID_Add(pID_Item)
			Next

			Cursor.Current = Cursors.Default

			If _EditLockStatus.ShowDialog(Me) <> DialogResult.OK Then
				' If the dialog is cancelled, False is returned and no rows are reloaded.
				Return False
			End If
		Else
			Select Case Type
				Case eMasterData.Beobachter
					' LockItems keeps a GUID list per entity. It is cleared, filled with the keys,
					' and Items_Delete_Lock then acts on that list. Clearing it again leaves it
					' empty for the next caller.
					_App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.Beobachter)
					For Each pID_Item As String In KeyValuesList
						_App.NetObjects.LockItems.Add_GUID_Item(eLockEntity.Beobachter, pID_Item)
					Next
					_App.NetObjects.LockItems.Items_Delete_Lock(eLockEntity.Beobachter)
					_App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.Beobachter)
				Case eMasterData.Herkunft
					_App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.Herkunft)
					For Each pID_Item As String In KeyValuesList
						_App.NetObjects.LockItems.Add_GUID_Item(eLockEntity.Herkunft, pID_Item)
					Next
					_App.NetObjects.LockItems.Items_Delete_Lock(eLockEntity.Herkunft)
					_App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.Herkunft)
			End Select
		End If

		For Each pKeyValue As String In KeyValuesList
			UpdateItem(pKeyValue)
		Next

		Cursor.Current = Cursors.Default

		Return True
	End Function

	''' <summary>
	''' An empty list returns True without a database call. Otherwise each key is normalised with
	''' FormatGUID_Std and quoted into an IN list. Rows are reloaded whatever the outcome, and the
	''' result of Data.SetOffiziellStatus is returned afterwards.
	''' </summary>
	Public Function SetOffiziellStatus(ByVal KeyValuesList As List(Of String), ByVal NewOffiziellStatus As Boolean) As Boolean
		' Datensätze für SQL-Statement zusammenstellen
		Dim pItemList_SQL As New Text.StringBuilder

		If KeyValuesList.Count = 0 Then Return True

		For Each pKeyValue As String In KeyValuesList
			If pItemList_SQL.Length > 0 Then pItemList_SQL.Append(",")
			pItemList_SQL.Append("'" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(pKeyValue) & "'")
		Next

		' Checkmarkierung setzen
		Dim pResult As Boolean = Data.SetOffiziellStatus(pItemList_SQL.ToString, NewOffiziellStatus)

		' Datenzeilen wieder anzeigen
		For Each pKeyValue As String In KeyValuesList
			UpdateItem(pKeyValue)
		Next

		Return pResult
	End Function

#Region "Importdatensätze"

	''' <summary>
	''' Shows the update log of one import worker item in a read-only table dialog. Returns False
	''' unless exactly one key is given and the item is a file or online MBCS import. A missing or
	''' empty log is shown as information and still counts as handled (True).
	''' </summary>
	Public Function WorkerItemShowUpdate(ByVal KeyValuesList As List(Of String)) As Boolean
		If KeyValuesList.Count <> 1 Then Return False
		Dim pWorkerItem As New clsWorkerItem(Application, KeyValuesList(0))

		Select Case pWorkerItem.ID_WorkerTyp
			Case eWorkerItemType.Import_MBCS_File, eWorkerItemType.Import_MBCS_Online
			Case Else
				Return False
		End Select

		Dim pTable = pWorkerItem.LogUpdates
		If pTable Is Nothing Then
			Application.ShowMsgBox_Info("Es sind keine Informationen zu geänderten Elementen für diesen  Import vorhanden.")
			Return True
		End If
		If pTable.Rows.Count = 0 Then
			Application.ShowMsgBox_Info("Es sind keine Informationen zu geänderten Elementen für diesen  Import vorhanden.")
			Return True
		End If

		Dim pfrmShowTable As New NORNERIO.Standard.Components.Forms.frmShowTable

		With pfrmShowTable.GridGroupingEx
			.AppTitle = Application.Version.AppTitle
			.RegistryName = cRegistryName
			' The header context menu and column tools are switched off, so the log is view-only.
			' Row colours, grid lines and fonts follow the user's view options.
			.InternContextmenuOnHeaders_ShowColumnSelector = False
			.InternContextmenuOnHeaders_ShowRemoveColumn = False
			.InternContextmenuOnHeaders_Enabled = False
			.MultiSelect = True
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
			.IsReadOnly = True

			' The data source is set between BeginUpdate and EndUpdate so the grid repaints once.
			.BeginUpdate()
			.SetDataSource(pTable, True, True)
			.EndUpdate(True)
			.Refresh()
		End With

		With pfrmShowTable
			.Text = Application.Version.AppTitle

			.Heading = "Geänderte Elemente"

			' "1 Element" in the singular, otherwise the row count with "Elemente", for example "3
			' Elemente".
			If pTable.Rows.Count = 1 Then
				.Description = "1 Element"
			Else
				.Description = "" & pTable.Rows.Count & " Elemente"
			End If

			.ShowDialog(_App.System.MainWindow)
		End With

		Return True
	End Function

	''' <summary>
	''' Same checks and dialog as WorkerItemShowUpdate, but shows LogInserts, the log of inserted or
	''' skipped elements.
	''' </summary>
	Public Function WorkerItemShowInsert(ByVal KeyValuesList As List(Of String)) As Boolean
		If KeyValuesList.Count <> 1 Then Return False
		Dim pWorkerItem = New clsWorkerItem(Application, KeyValuesList(0))

		Select Case pWorkerItem.ID_WorkerTyp
			Case eWorkerItemType.Import_MBCS_File, eWorkerItemType.Import_MBCS_Online
			Case Else
				Return False
		End Select

		Dim pTable = pWorkerItem.LogInserts
		If pTable Is Nothing Then
			Application.ShowMsgBox_Info("Es sind keine Informationen zu neu eingefügten oder übersprungenen Elementen für diesen Import vorhanden.")
			Return True
		End If
		If pTable.Rows.Count = 0 Then
			Application.ShowMsgBox_Info("Es sind keine Informationen zu neu eingefügten oder übersprungenen Elementen für diesen Import vorhanden.")
			Return True
		End If

		Dim pfrmShowTable As New NORNERIO.Standard.Components.Forms.frmShowTable

		With pfrmShowTable.GridGroupingEx
			.AppTitle = Application.Version.AppTitle
			.RegistryName = cRegistryName
			.InternContextmenuOnHeaders_ShowColumnSelector = False
			.InternContextmenuOnHeaders_ShowRemoveColumn = False
			.InternContextmenuOnHeaders_Enabled = False
			.MultiSelect = True
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
			.IsReadOnly = True

			.BeginUpdate()
			.SetDataSource(pTable, True, True)
			.EndUpdate(True)
			.Refresh()
		End With

		With pfrmShowTable
			.Text = Application.Version.AppTitle
			.Heading = "Neue oder übersprungene Elemente"
			If pTable.Rows.Count = 1 Then
				.Description = "1 Element"
			Else
				.Description = "" & pTable.Rows.Count & " Elemente"
			End If

			.ShowDialog(_App.System.MainWindow)
		End With

		Return True
	End Function

	''' <summary>
	''' Setzt die Importdatensätze auf Edit-Status zurück.
	''' </summary>
	Public Function ResetWorkerItems(ByVal KeyValuesList As List(Of String)) As Boolean
		' Stays True: success is not read from the update statements.
		Dim pResult As Boolean = True
		Dim pItemList_SQL As New Text.StringBuilder

		' Datensätze für SQL-Statement zusammenstellen

		If KeyValuesList.Count = 0 Then Return True

		' Checken ob Administrator -> Datensatz kann von Administrator zurückgesetzt werden
		If _App.User.UserGroup < eUserGroup.Admin_3 Then
			' Any user group below Admin_3 gets this warning, and nothing is changed.
			MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion." & vbNewLine & vbNewLine & "Der Arbeitsstatus kann nur vom Datenbankadministrator zurückgesetzt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return False
		End If

		' Statement abschicken sobald Länge erreicht
		For i As Integer = 0 To KeyValuesList.Count - 1
			If pItemList_SQL.ToString = "" Then
				' FormatGUID gets the OLE DB connection, so each key is formatted for that
				' connection.
				pItemList_SQL.Append(clsGlobalFunctions.FormatGUID(KeyValuesList(i), _App.Database.OLEDBConnection, ",", True))
			Else
				pItemList_SQL.Append("," & clsGlobalFunctions.FormatGUID(KeyValuesList(i), _App.Database.OLEDBConnection, ",", True))
			End If

			' SQL-Statement dynamisch absenden sto bald maximale Länge für SQL-Queries erreicht wird
			If pItemList_SQL.ToString.Length > _App.Database.MaxQueryLength Or i = KeyValuesList.Count - 1 Then
				' ID_Status 0 is the edit status this reset returns items to. Each batch is sent
				' as soon as it passes MaxQueryLength, and the final key always flushes the rest.
				Application.Database.Execute("UPDATE tblWorkerItems SET ID_Status=0 WHERE GUID_WorkerItem IN (" & pItemList_SQL.ToString & ")")
				pItemList_SQL.Clear()
			End If
		Next

		For Each pKeyValue As String In KeyValuesList
			UpdateItem(pKeyValue)
		Next

		Return pResult
	End Function

#End Region

#Region "Export-Markierung"

	''' <summary>
	''' An empty list returns True and skips the refresh. Types without an export list leave the
	''' result False but still repaint the grid.
	''' </summary>
	Public Function RemoveExportmarkierung(ByVal KeyValuesList As List(Of String)) As Boolean
		If KeyValuesList.Count = 0 Then Return True

		Dim pResult As Boolean = False

		Select Case Type
			Case eMasterData.Herkunft
				pResult = _App.Remove_GUID_Herkunft_Export(KeyValuesList)
			Case eMasterData.Beobachter
				pResult = _App.Remove_GUID_Beobachter_Export(KeyValuesList)
			Case eMasterData.Sammlung
				pResult = _App.Remove_GUID_Sammlung_Export(KeyValuesList)
			Case eMasterData.Atlas
				pResult = _App.Remove_GUID_Atlas_Export(KeyValuesList)
			Case eMasterData.Literatur
				pResult = _App.Remove_GUID_Literatur_Export(KeyValuesList)
		End Select

		GridGroupingEx.Refresh()

		Return pResult
	End Function

	''' <summary>
	''' Mirror of RemoveExportmarkierung. The keys go to the matching per-type add method on _App.
	''' </summary>
	Public Function AddExportmarkierung(ByVal KeyValuesList As List(Of String)) As Boolean
		If KeyValuesList.Count = 0 Then Return True

		Dim pResult As Boolean = False

		Select Case Type
			Case eMasterData.Herkunft
				pResult = _App.Add_GUID_Herkunft_Export(KeyValuesList)
			Case eMasterData.Beobachter
				pResult = _App.Add_GUID_Beobachter_Export(KeyValuesList)
			Case eMasterData.Sammlung
				pResult = _App.Add_GUID_Sammlung_Export(KeyValuesList)
			Case eMasterData.Atlas
				pResult = _App.Add_GUID_Atlas_Export(KeyValuesList)
			Case eMasterData.Literatur
				pResult = _App.Add_GUID_Literatur_Export(KeyValuesList)
		End Select

		GridGroupingEx.Refresh()

		Return pResult
	End Function

	''' <summary>
	''' Clears all export marks for the current type; no key list is needed. Unsupported types
	''' return False after a repaint.
	''' </summary>
	Public Function ClearExportmarkierung() As Boolean
		Dim pResult As Boolean = False

		Select Case Type
			Case eMasterData.Herkunft
				pResult = _App.Clear_GUID_Herkunft_Export()
			Case eMasterData.Beobachter
				pResult = _App.Clear_GUID_Beobachter_Export()
			Case eMasterData.Sammlung
				pResult = _App.Clear_GUID_Sammlung_Export()
			Case eMasterData.Atlas
				pResult = _App.Clear_GUID_Atlas_Export()
			Case eMasterData.Literatur
				pResult = _App.Clear_GUID_Literatur_Export()
		End Select

		GridGroupingEx.Refresh()

		Return pResult
	End Function

#End Region

#Region "Herkunft synchronisiert"

	''' <summary>
	''' Data.SetFlagService returns the keys it actually changed. Only selected rows whose key is in
	''' that list get their Synchronisation cell set, so the grid is updated without a reload.
	''' Returns False when no key changed.
	''' </summary>
	Private Function SetFlagSync(ByVal KeyValuesINSQL As String, ByVal NewFlagService As Boolean) As Boolean
		' Datensätze setzen
		Dim pKeys As List(Of String) = Data.SetFlagService(KeyValuesINSQL, NewFlagService)

		Dim pKeyFieldname As String = KeyFieldName

		If pKeys.Count > 0 Then
			Cursor.Current = Cursors.WaitCursor

			For Each pselrec As Syncfusion.Grouping.SelectedRecord In GridGroupingEx.Table.SelectedRecords
				' Checknmarkierung setzen
				If Data.KeyFieldDataTypeIsGUID = True Then
					' GUID keys go through FormatGUID_Std so they match the format of the returned
					' keys. Numeric keys are compared as strings, and a null key becomes "0".
					If pKeys.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(pselrec.Record.Item(GridGroupingEx.Column_DataBaseFieldName(pKeyFieldname)), "").ToString)) = True Then
						pselrec.Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Synchronisation"), NewFlagService)
					End If
				Else
					If pKeys.Contains(CStr(clsGlobalFunctions.NZ(pselrec.Record.Item(GridGroupingEx.Column_DataBaseFieldName(pKeyFieldname)), 0))) = True Then
						pselrec.Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Synchronisation"), NewFlagService)
					End If
				End If
			Next

			Cursor.Current = Cursors.Default

			Return True
		Else
			Return False
		End If
	End Function

#End Region
End Class
