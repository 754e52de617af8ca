' Holds maintenance routines of clsDataMaintenance that export a delete script, check WMS/WMTS
' services, prune the GMap tile cache, encrypt passwords and connection strings, build tile
' databases, shrink SQL Server logs, optimise indexes and restore the Admin account. Several
' routines return early when CancelRequested is set, and they report their start and end through
' the LogAction event. The longer loops share the Progress window: SetProgressData sets the range,
' PerfomProgressStep advances it once per item, and FooterText names the current item. Skipped or
' cancelled runs return True. False comes from dialog aborts and failures in the script and tile
' routines, or from GMap_DataMaintenance.
Option Explicit On

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Tables
Imports System.IO
Imports System.Windows.Forms

Partial Public Class clsDataMaintenance

#Region "CreateSQLEmptyDB"
	''' <summary>
	''' Writes a text file of DELETE statements without running them. Names from
	''' DeleteDataTables(True) come before those from DeleteDataTables(False), so a script run from
	''' top to bottom clears the first list before the second.
	''' </summary>
	Private Function DoWork_CreateSQLEmptyDB(ByVal IsLargeDB As Boolean) As Boolean
		Dim filename As String = ""
		Dim LastExportFilename As String = ""
		Dim dlg As SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
		If CancelRequested Then Return True
		RaiseEvent LogAction("DoWork_CreateSQLEmptyDB: Start")

		' The remembered path only sets the dialog's start folder. If that file no longer exists,
		' the dialog opens in its default folder.
		LastExportFilename = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportCreateSQLEmptyDB", "")
		With dlg
			If IO.File.Exists(LastExportFilename) Then
				.InitialDirectory = IO.Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportCreateSQLEmptyDB", ""))
			End If
			.Filter = "Textdateien|*.txt"
			.Title = "SQL-Script exportieren"
			.CheckPathExists = True
			.RestoreDirectory = False
			' Cancelling returns False and writes nothing. The chosen path goes to the registry
			' before the file is opened, so the next run starts there even if writing fails.
			If Not .ShowDialog = System.Windows.Forms.DialogResult.OK Then Return False
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportCreateSQLEmptyDB", dlg.FileName)
			filename = dlg.FileName
		End With

		' FileMode.Create empties an existing file of the same name instead of appending to it.
		Dim objWriter As New System.IO.StreamWriter(File.Open(filename, FileMode.Create))

		Dim Tables As New clsTables
		Dim TableNames As List(Of String) = Tables.DeleteDataTables(True)

		For Each TableName As String In TableNames
			' In large mode, Oracle gets 20 statements of up to 9,999 rows each, so at most
			' 199,980 rows per table. SQL Server gets 20 × 5,000, at most 100,000 rows. Rows
			' beyond these limits stay after one run of the script. Other DBMS, and small mode,
			' get one unrestricted DELETE.
			If IsLargeDB Then
				Select Case DataBase.DBMS
					Case eDBMS.eOracle
						For i = 0 To 19
							objWriter.WriteLine("DELETE FROM " & TableName & " WHERE ROWNUM < 10000")
						Next
					Case eDBMS.eSQLServer
						For i = 0 To 19
							objWriter.WriteLine("DELETE TOP (5000) FROM " & TableName)
						Next
					Case Else
						objWriter.WriteLine("DELETE FROM " & TableName)
				End Select
			Else
				objWriter.WriteLine("DELETE FROM " & TableName)
			End If
		Next

		' The second list is written with the same per-DBMS rules as the first.
		TableNames = Tables.DeleteDataTables(False)

		For Each TableName As String In TableNames
			If IsLargeDB Then
				Select Case DataBase.DBMS
					Case eDBMS.eOracle
						For i = 0 To 19
							objWriter.WriteLine("DELETE FROM " & TableName & " WHERE ROWNUM < 10000")
						Next
					Case eDBMS.eSQLServer
						For i = 0 To 19
							objWriter.WriteLine("DELETE TOP (5000) FROM " & TableName)
						Next
					Case Else
						objWriter.WriteLine("DELETE FROM " & TableName)
				End Select
			Else
				objWriter.WriteLine("DELETE FROM " & TableName)
			End If
		Next

		' Closing flushes the buffered lines, so the file is complete only after this call.
		objWriter.Close()
		objWriter.Dispose()
		objWriter = Nothing

		RaiseEvent LogAction("DoWork_EmptyDB: Fertiggestellt")
		Return True
	End Function
#End Region
#Region "CheckWMSServices"
	''' <summary>
	''' Collects base layers and WMTS overlays into one list. Services without a valid test image
	''' become rows of _Result_CheckWMSServices. When IsShowResult is set, the outcome is shown to
	''' the user.
	''' </summary>
	Private Function DoWork_CheckWMSServices() As Boolean
		Dim list As New List(Of clsWMSService)
		If CancelRequested Then Return True
		RaiseEvent LogAction("DoWork_CheckWMSServices: Start")

		Dim tempWMSServices As clsWMSServices = Application.NetObjects.GetWMSServices(clsWMSService.eLayerType.Basislayer)
		For i = 0 To tempWMSServices.Count - 1
			list.Add(tempWMSServices(i))
		Next

		tempWMSServices = Application.NetObjects.GetWMSServices(clsWMSService.eLayerType.WMTSOverlay)
		For i = 0 To tempWMSServices.Count - 1
			list.Add(tempWMSServices(i))
		Next

		' The loop below never checks CancelRequested, so once started it visits every service.
		RaiseEvent LogAction("DoWork_CheckWMSServices: Dienste zum Prüfen: " & list.Count)

		' When there is nothing to check, the method returns before the result table is rebuilt.
		' _Result_CheckWMSServices then keeps its earlier value, and no message appears.
		If list.Count = 0 Then
			RaiseEvent LogAction("DoWork_CheckWMSServices: Fertiggestellt")
			Return True
		End If

		SetProgressData("WMS-Dienste werden geprüft... Bitte warten...", 0, list.Count, 0)
		' DoEvents lets the progress window repaint before the loop starts.
		System.Windows.Forms.Application.DoEvents()
		If Not Progress Is Nothing Then
			Progress.FooterText = ""
			Progress.IsShowFooterText = True
		End If

		' The table is rebuilt on every run. Its five column names are also the keys used to fill
		' rows and to configure frmListSearch, so a rename must be made in all three places.
		_Result_CheckWMSServices = New DataTable
		_Result_CheckWMSServices.Columns.Add(New DataColumn("LayerTyp", Type.GetType("System.String")))
		_Result_CheckWMSServices.Columns.Add(New DataColumn("Bundesland", Type.GetType("System.String")))
		_Result_CheckWMSServices.Columns.Add(New DataColumn("LayerName", Type.GetType("System.String")))
		_Result_CheckWMSServices.Columns.Add(New DataColumn("Fehlermeldung", Type.GetType("System.String")))
		_Result_CheckWMSServices.Columns.Add(New DataColumn("BildURL", Type.GetType("System.String")))

		For Each Def As clsWMSService In list
			Dim ImageURL As String

			If Not Progress Is Nothing Then
				Progress.FooterText = Standard.Components.clsGlobalFunctions.GetBundeslandName(Def.Bundesland) & ": " & Def.Layer & " wird geprüft"
			End If

			ImageURL = ""

			' A row is added only when ImageTest is Nothing or ImageValid is False. Each service
			' still advances the progress bar once.
			If Def.ImageTest Is Nothing OrElse Not Def.ImageValid Then
				Dim NewRow As DataRow = _Result_CheckWMSServices.NewRow
				' Only the two layer types fetched above get a caption; any other type leaves
				' LayerTyp unset.
				Select Case Def.LayerType
					Case clsWMSService.eLayerType.Basislayer
						NewRow("LayerTyp") = "Basislayer"
					Case clsWMSService.eLayerType.WMTSOverlay
						NewRow("LayerTyp") = "WMTS-Overlay"
				End Select
				NewRow("Bundesland") = Standard.Components.clsGlobalFunctions.GetBundeslandName(Def.Bundesland)
				NewRow("LayerName") = Def.Layer
				NewRow("Fehlermeldung") = Def.ImageErrorText.Trim
				NewRow("BildURL") = Def.LastURL
				_Result_CheckWMSServices.Rows.Add(NewRow)
			End If
			Call PerfomProgressStep()
		Next

		If Not Progress Is Nothing Then
			Progress.FooterText = ""
			Progress.IsShowFooterText = False
		End If

		RaiseEvent LogAction("DoWork_CheckWMSServices: Fertiggestellt")
		' No faulty services gives an information box. Otherwise a modal list appears, sorted by
		' Bundesland, with BildURL visible but left out of the search.
		If Me.IsShowResult Then
			If _Result_CheckWMSServices.Rows.Count = 0 Then
				MessageBox.Show("Es wurden keine nicht funktionierenden WMS-Dienste gefunden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
			Else
				Dim frm As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
				_App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)
				With frm
					.SortedColumn = "Bundesland"

					.Datatable = _Result_CheckWMSServices
					.HeaderTitle = "Fehlerhafte WMS-Dienste"
					.Text = _App.Version.AppTitle

					.ShowIndexColumn = False

					.VisibleColumns.Clear()
					.VisibleColumns.Add("LayerTyp")
					.VisibleColumns.Add("Bundesland")
					.VisibleColumns.Add("LayerName")
					.VisibleColumns.Add("Fehlermeldung")
					.VisibleColumns.Add("BildURL")

					.ExcludeSearchColumns.Add("BildURL")

					.ColumnCaptions.Add("LayerTyp", "Layer-Typ")
					.ColumnCaptions.Add("LayerName", "Layer-Name")
					.ColumnCaptions.Add("BildURL", "Bild-URL")

					.MultiSelect = False
					.CancelButtonVisible = False
					.Refresh()
				End With
				frm.ShowDialog(_App.System.MainWindow)
			End If
		End If
		Return True
	End Function
#End Region
#Region "GMapDataBase"
	''' <summary>
	''' When both GMap_MaxKachelAge and GMap_MaxKachelCount are 0, the method returns True without
	''' doing anything. Otherwise GMap_DataMaintenance does the work, and its result becomes this
	''' method's result.
	''' </summary>
	Private Function DoWork_GMapDataBase() As Boolean

		If Application.Optionen.LocalizationSettings.GMap_MaxKachelAge = 0 AndAlso Application.Optionen.LocalizationSettings.GMap_MaxKachelCount = 0 Then
			Return True
		End If

		' The info text and repaint happen only when a progress window exists; the maintenance
		' runs either way.
		If Not Progress Is Nothing Then
			Progress.InfoText = "Datenpflege wird durchgeführt... Bitte warten..."
			System.Windows.Forms.Application.DoEvents()
		End If

		Return _App.NetObjects.Functions.GMap_DataMaintenance(_App, True)
	End Function
#End Region

#Region "GetEncryptedServicePassword"
	''' <summary>
	''' Works in two dialogs. The first takes the plain password; cancelling it returns True, so it
	''' is not treated as an error. The second is prefilled with the clsGlobalFunctions.Encrypt
	''' result so it can be copied; its DialogResult is ignored.
	''' </summary>
	Private Function DoWork_GetEncryptedServicePassword()
		Dim inpDlg As New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "WMS/WMTS-Dienst Kennwort verschlüsseln", "")
		With inpDlg
			.IsShowHeader = True
			.HeaderText = "WMS/WMTS-Dienst Kennwort verschlüsseln"
			.IsShowCaption = True
			.Caption = "Bitte fügen Sie das zu verschlüsselnde WMS/WMTS-Dienst Kennwort ein:"
			.IsMultiLine = False
			.Height = 180
			.Width = 520
			.Text = _App.Version.AppTitle
			.Value = ""
			If Not .ShowDialog() = DialogResult.OK Then
				Return True
			End If
			With inpDlg
				Dim Password As String
				Dim CryptPassword As String
				Password = .Value
				CryptPassword = Standard.Components.clsGlobalFunctions.Encrypt(Password)
				' After reassignment, the With blocks still refer to the first dialog, because
				' With evaluates its object once. The new dialog is therefore always addressed
				' through inpDlg by name.
				inpDlg = New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "WMS/WMTS-Dienst Kennwort verschlüsseln", CryptPassword)
				inpDlg.IsShowHeader = True
				inpDlg.HeaderText = "WMS/WMTS-Dienst Kennwort verschlüsseln"
				inpDlg.IsShowCaption = True
				inpDlg.Caption = "Hier ist ihr verschlüsseltes WMS/WMTS-Dienst Kennwort:"
				inpDlg.IsMultiLine = False
				inpDlg.Height = 180
				inpDlg.Width = 520
				inpDlg.Text = _App.Version.AppTitle
				inpDlg.Value = CryptPassword
				inpDlg.ShowDialog()
			End With
		End With
		Return True
	End Function
#End Region
#Region "GetEncryptedConnectionString"
	''' <summary>
	''' Uses the same two-dialog pattern as the password routine, but with a taller multi-line
	''' field. Encryption is done by Access.ConnectionString_Encrypt, and cancelling the first
	''' dialog returns True.
	''' </summary>
	Private Function DoWork_GetEncryptedConnectionString() As Boolean
		Dim inpDlg As New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "Connection-String verschlüsseln", "")
		With inpDlg
			.IsShowHeader = True
			.HeaderText = "Connection-String verschlüsseln"
			.IsShowCaption = True
			.Caption = "Bitte fügen Sie hier den zu verschlüsselnden Connection-String ein:"
			.IsMultiLine = True
			.Height = 250
			.Width = 520
			.Text = _App.Version.AppTitle
			.Value = ""
			If Not .ShowDialog() = DialogResult.OK Then
				Return True
			End If
			With inpDlg
				Dim ConStr, EncryptedConStr As String
				ConStr = .Value
				EncryptedConStr = _App.NetObjects.Access.ConnectionString_Encrypt(ConStr)
				inpDlg = New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "Connection-String verschlüsseln", EncryptedConStr)
				inpDlg.IsShowHeader = True
				inpDlg.HeaderText = "Connection-String verschlüsseln"
				inpDlg.IsShowCaption = True
				inpDlg.Caption = "Hier ist ihr verschlüsselter Connection-String:"
				inpDlg.IsMultiLine = True
				inpDlg.Height = 250
				inpDlg.Width = 520
				inpDlg.Text = _App.Version.AppTitle
				inpDlg.Value = EncryptedConStr
				inpDlg.ShowDialog()
			End With
		End With
		Return True
	End Function
#End Region
#Region "CreateMapTiles"
	''' <summary>
	''' The database is named after the last folder of the chosen path and stored in
	''' MapTilesDataFolder. For example, choosing a folder named Nord gives
	''' MapTilesDataFolder\Nord.maptiles.
	''' </summary>
	Private Function DoWork_CreateMapTiles() As Boolean
		If CancelRequested Then Return True

		Dim ofd As New FolderBrowserDialog
		Dim di As DirectoryInfo
		Dim fileName As String, TileMapFolder As String, MapTilesDataBase As String = ""

		With ofd
			.ShowNewFolderButton = False
			.Description = "Ordner mit den Kartenkacheln auswählen"
			If Not .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then Return False
		End With

		fileName = ofd.SelectedPath

		' An empty selection or a folder that no longer exists ends the routine with False before
		' any file is touched.
		If fileName.Trim = "" Then Return False
		If Not IO.Directory.Exists(fileName.Trim) Then Return False

		TileMapFolder = fileName
		di = New DirectoryInfo(TileMapFolder)
		MapTilesDataBase = di.Name & ".maptiles"
		MapTilesDataBase = _App.System.MapTilesDataFolder & "\" & MapTilesDataBase
		' An existing database is replaced only after the user answers Yes. Deletion counts as
		' successful only if the file is gone on a second existence check.
		If IO.File.Exists(MapTilesDataBase) Then
			If Not MessageBox.Show("Es ist bereits eine Kacheldatenbank mit diesem Namen vorhanden." & vbNewLine & vbNewLine & "Möchten Sie die vorhandene Kacheldatenbank ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Return False
			IO.File.Delete(MapTilesDataBase)
			If IO.File.Exists(MapTilesDataBase) Then
				Application.ShowMsgBox_Error("Die vorhandene Kacheldatenbank konnte nicht gelöscht werden.")
				Return False
			End If
		End If

		RaiseEvent LogAction("DoWork_CreateMapTiles: Start")
		' The return value of CreateMapTilesDataBase is not read; success is judged only by
		' whether the target file exists afterwards.
		Application.NetObjects.GISFunctions.CreateMapTilesDataBase(TileMapFolder.Trim, MapTilesDataBase, Application.Version.AppTitle, Application.System.MainWindow)

		If Not IO.File.Exists(MapTilesDataBase) Then
			Application.ShowMsgBox_Error("Die Kacheldatenbank konnte nicht erstellt werden.")
			Return False
		End If

		' The context menus are refreshed only once the new database file is confirmed to exist.
		Application.UpdateWebTileMapsContextMenus()
		RaiseEvent LogAction("DoWork_CreateMapTiles: Fertiggestellt")
		Return True
	End Function
#End Region
#Region "ReduceTransferProtokoll"
	''' <summary>
	''' Runs only on SQL Server, and returns True when its exclude flag or CancelRequested is set.
	''' </summary>
	Private Function DoWork_ReduceTransferProtokoll() As Boolean
		If Exclude_ReduceTransactionProtokoll Then Return True
		If CancelRequested Then Return True

		If DataBase.DBMS <> eDBMS.eSQLServer Then Return True

		RaiseEvent LogAction("DoWork_ReduceTransferProtokoll: Start")

		Dim dsFiles As DataSet
		' sys.database_files reports size in 8 KB pages, so size * 8 / 1024 gives whole megabytes.
		' For example, 12,800 pages gives 100 MB.
		dsFiles = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT size * 8 / 1024 AS Dateigroesse, name AS Dateiname FROM sys.database_files WHERE type_desc='LOG'", 0, False, Nothing, True, 0)
		For Each drFiles As DataRow In dsFiles.Tables(0).Rows
			Dim DateiGroesseAfter As Long

			' Log files below 50 MB are left alone.
			If Standard.Components.clsGlobalFunctions.NZ(drFiles("Dateigroesse"), 0) < 50 Then Continue For

			RaiseEvent LogAction("DoWork_ReduceTransferProtokoll: Transaktionsprotokoll wird verkleinert")
			' Single quotes in the file name are doubled so it stays inside the N'...' literal.
			' TRUNCATEONLY releases only the free space at the end of the file.
			_App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "DBCC SHRINKFILE(N'" & Replace(CStr(Standard.Components.clsGlobalFunctions.NZ(drFiles("Dateiname"), "")), "'", "''") & "', 0, TRUNCATEONLY)", 0, Nothing, True)

			' The size is read again after shrinking. A result of 0 is logged without the
			' before-and-after figures.
			DateiGroesseAfter = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(DataBase.OLEDBConnection, "size * 8 / 1024", "sys.database_files", "type_desc='LOG' AND name='" & Replace(CStr(Standard.Components.clsGlobalFunctions.NZ(drFiles("Dateiname"), "")), "'", "''") & "'", 0, Nothing, True), 0)
			If DateiGroesseAfter > 0 Then
				RaiseEvent LogAction("DoWork_ReduceTransferProtokoll: Transaktionsprotokoll wurde verkleinert (" & Standard.Components.clsGlobalFunctions.NZ(drFiles("Dateigroesse"), 0) & " MB -> " & DateiGroesseAfter & " MB)")
			Else
				RaiseEvent LogAction("DoWork_ReduceTransferProtokoll: Transaktionsprotokoll wurde verkleinert")
			End If
		Next
		RaiseEvent LogAction("DoWork_ReduceTransferProtokoll: Fertiggestellt")
		Return True
	End Function
#End Region
#Region "RefreshIndices"
	''' <summary>
	''' Only Oracle, PostgreSQL and SQL Server are handled; others return True. Oracle first
	''' refreshes statistics through DoWork_Oracle_UpdateStat. GetIndexesRebuildInfos then supplies
	''' the indexes, each run with a 600-second timeout inside DataBase.OLEDBTransaction.
	''' </summary>
	Private Function DoWork_RefreshIndices() As Boolean
		If Exclude_RefreshIndizes Then Return True
		If CancelRequested Then Return True

		Select Case DataBase.DBMS
			Case eDBMS.eOracle, eDBMS.ePostGreSQL, eDBMS.eSQLServer
			Case Else
				Return True
		End Select

		Dim list As List(Of clsAccess.IndexesRebuildInfo)
		Dim sqlStr As String
		Select Case DataBase.DBMS
			Case eDBMS.eOracle
				Dim Tables As New clsTables
				RaiseEvent LogAction("DoWork_RefreshIndices: aktualisiere Statistiken")
				' For Oracle, the progress range is set to the table count before the statistics
				' run. It is reset below for the index loop.
				SetProgressData("Statistiken werden aktualisiert... Bitte warten...", 0, Tables.Count, 0)
				System.Windows.Forms.Application.DoEvents()
				Call DoWork_Oracle_UpdateStat()
		End Select

		list = _App.NetObjects.Access.GetIndexesRebuildInfos(DataBase.OLEDBConnection)

		If list.Count = 0 Then
			RaiseEvent LogAction("DoWork_RefreshIndices: keine Indizes zu optimieren")
			Return True
		End If

		' Picks the singular or plural log wording from the number of indexes found.
		Select Case list.Count
			Case 1
				RaiseEvent LogAction("DoWork_RefreshIndices: Start (1 Index zu optimieren)")
			Case Else
				RaiseEvent LogAction("DoWork_RefreshIndices: Start (" & list.Count & " Indizes zu optimieren)")
		End Select

		SetProgressData("Indizes werden optimiert... Bitte warten...", 0, list.Count, 0)
		System.Windows.Forms.Application.DoEvents()
		If Not Progress Is Nothing Then
			Progress.FooterText = ""
			Progress.IsShowFooterText = True
		End If

		Select Case DataBase.DBMS
			Case eDBMS.ePostGreSQL
				For Each Info As clsAccess.IndexesRebuildInfo In list
					If Not Progress Is Nothing Then
						Progress.FooterText = Info.Tabelle & "." & Info.Index & " wird optimiert"
					End If

					sqlStr = "REINDEX INDEX " & Info.Index
					_App.NetObjects.Access.Execute(DataBase.OLEDBConnection, sqlStr, 600, DataBase.OLEDBTransaction, False)
					Call PerfomProgressStep()
				Next
			Case eDBMS.eSQLServer
				For Each Info As clsAccess.IndexesRebuildInfo In list
					If Not Progress Is Nothing Then
						Progress.FooterText = Info.Tabelle & "." & Info.Index & " wird optimiert"
					End If

					' Names are bracket-quoted with "]" doubled. For example, an index named a]b
					' becomes [a]]b].
					sqlStr = "ALTER INDEX [" & Replace(Info.Index, "]", "]]") & "] ON [" & Replace(Info.Tabelle, "]", "]]") & "] REORGANIZE"
					_App.NetObjects.Access.Execute(DataBase.OLEDBConnection, sqlStr, 600, DataBase.OLEDBTransaction, False)
					Call PerfomProgressStep()
				Next
			Case eDBMS.eOracle
				For Each Info As clsAccess.IndexesRebuildInfo In list
					If Not Progress Is Nothing Then
						Progress.FooterText = Info.Tabelle & "." & Info.Index & " wird optimiert"
					End If
					' Oracle qualifies the index with Owner, while PostgreSQL uses the bare index
					' name.
					sqlStr = "ALTER INDEX " & Info.Owner & "." & Info.Index & " REBUILD"
					_App.NetObjects.Access.Execute(DataBase.OLEDBConnection, sqlStr, 600, DataBase.OLEDBTransaction, False)
					Call PerfomProgressStep()
				Next
		End Select

		If Not Progress Is Nothing Then
			Progress.FooterText = ""
			Progress.IsShowFooterText = False
		End If

		RaiseEvent LogAction("DoWork_RefreshIndices: Fertiggestellt")
		Return True
	End Function
#End Region
#Region "Admin_Restore"
	''' <summary>
	''' When tblUser has no rows, CreateAdmin is called with DoReset False; otherwise with True.
	''' Only AdminCreated counts as success, and every other status shows a warning. The method
	''' returns True in both cases.
	''' </summary>
	Private Function DoWork_Admin_Restore() As Boolean
		Dim UserCount As Integer
		Dim DoReset As Boolean = True

		UserCount = CType(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DCount("*", "tblUser", ""), 0), Integer)

		If UserCount = 0 Then
			DoReset = False
		End If

		Select Case _App.User.CreateAdmin(DoReset)
			Case clsUser.eCreateAdminStatus.AdminCreated
				MessageBox.Show("Das Konto «Admin» wurde erfolgreich wiederhergestellt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case Else
				MessageBox.Show("Das Konto «Admin» konnte nicht wiederhergestellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Select

		Return True

	End Function
#End Region

End Class
