' Lists the records of one reference table in a read-only grid and offers a context menu to add or
' edit records, switch flag and module fields, add or show change-log entries, round geometry
' coordinates, and publish or discard local changes. Nothing is set up until both Application and
' ReferenzEditor are assigned, in either order; InitControl then builds the context menu and drops
' the cached edit dialog. SetList loads the table into ReferenzEditor, PrepareFilter hands its
' List_DataTable to SimpleFilterBar, and the filter bar's BindingSource feeds GridGroupingEx.
' After each write, the editor's list table is reset and RefreshGrid(True) rebuilds the grid while
' keeping the filter row. Rows with Flag_Sync = 0 are drawn in red, and they are the only rows
' that publish and discard pass on. The column layout is stored under a key built from the table
' and its UF or Biotop ID.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Forms.DevEx.frmEditReferenzListItem
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.DevEx
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles
Imports NetTopologySuite.Geometries
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class ctlReferenzEditList

#Region "Felder"

	''' <summary>
	''' Registry section used with GetRegistryKey("Columns") to store the column layout for each
	''' list.
	''' </summary>
	Private Const cRegistryName As String = "Forms.ctlReferenzEditList"

	''' <summary>
	''' Menu item IDs. The Seperator constants name separators rather than clickable items.
	''' </summary>
	Private Const cCMenu_Add_Item As Integer = 100001
	Private Const cCMenu_Edit_Item As Integer = 100002
	Private Const cCMenu_Edit_Cancel As Integer = 100003
	Private Const cCMenu_Edit_Commit As Integer = 100004
	Private Const cCMenu_Seperator_Kategorie As Integer = 100005
	Private Const cCMenu_Seperator_CopyValue As Integer = 100006
	Private Const cCMenu_CopyValue As Integer = 100007
	Private Const cCMenu_Edit_Logs_Add As Integer = 100008
	Private Const cCMenu_Edit_Logs_Show As Integer = 100009
	Private Const cCMenu_Seperator_Edit_Logs As Integer = 100010
	Private Const cCMenu_Edit_GeoItems_Simplify As Integer = 100011
	''' <summary>
	''' Submenu IDs. Each category or module z gets its own submenu ID, this base plus z, so
	''' category 3 becomes 100103 and module 12 becomes 100212.
	''' </summary>
	Private Const cCMenu_Edit_Kategorie As Integer = 100100
	Private Const cCMenu_Edit_Modul As Integer = 100200
	''' <summary>
	''' Leaf IDs are this base plus z: 200000+z switches category z on, 300000+z switches it off,
	''' and 400000+z and 500000+z do the same for modules. Categories run 1 to 7 and modules 1 to
	''' 15, so the ranges can never overlap.
	''' </summary>
	Private Const cCMenu_Edit_Kategorie_On As Integer = 200000
	Private Const cCMenu_Edit_Kategorie_Off As Integer = 300000
	Private Const cCMenu_Edit_Modul_On As Integer = 400000
	Private Const cCMenu_Edit_Modul_Off As Integer = 500000

	Private _App As clsApplication = Nothing
	Private _RefEditor As clsReferenzEditor = Nothing

	''' <summary>
	''' The last log table passed to ShowLogs. It is kept only so that the next ShowListLogs call
	''' can dispose it before loading a new one.
	''' </summary>
	Private _Logs As DataTable = Nothing
	Private WithEvents _ColSelection As UserControls.DevEx.frmColumnSelection = Nothing


	''' <summary>
	''' Keeps the created menu entries, which are later found again by ID through Eintrag and
	''' TrennerZeigen when the menu opens.
	''' </summary>
	Private ReadOnly _MenuHelfer As New clsContextMenu
	Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing

	''' <summary>
	''' Cached edit dialog. Always read it through the frmEditReferenzListItem property, which
	''' creates it on demand.
	''' </summary>
	Private WithEvents _frmEditReferenzListItem As frmEditReferenzListItem = Nothing

#End Region

#Region "Ereignisse"

	''' <summary>
	''' Raised after a new list is loaded and after changes are published or discarded.
	''' </summary>
	Public Event ListChanged()
	''' <summary>
	''' Raised by ShowListLogs with the freshly loaded log table, so the host can display it.
	''' </summary>
	Public Event ShowLogs(ByRef Logs As DataTable, Heading As String, NoDataText As String)
	''' <summary>
	''' Raised after actions that may change which buttons the host should enable.
	''' </summary>
	Public Event RefreshButtons()

#End Region

#Region "Ereignisbehandlung"

	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Lines the main splitter up with the filter bar height once the control is loaded. A zero
	''' height leaves the splitter where the designer put it.
	''' </summary>
	Protected Overrides Sub OnLoad(e As System.EventArgs)
		MyBase.OnLoad(e)
		If SimpleFilterBar.Height > 0 Then SplitterMain.SplitterPosition = SimpleFilterBar.Height

	End Sub
#End Region

#Region "Eigenschaften"

	''' <summary>
	''' Creates the edit dialog on first use and gives it the current Application and
	''' ReferenzEditor. InitControl and ResetOptions dispose the cached dialog, so the next access
	''' builds a fresh one bound to the current editor.
	''' </summary>
	<Browsable(False)>
	Private ReadOnly Property frmEditReferenzListItem As frmEditReferenzListItem
		Get
			If _frmEditReferenzListItem Is Nothing Then
				_frmEditReferenzListItem = New frmEditReferenzListItem(Application)
				_frmEditReferenzListItem.ReferenzEditor = ReferenzEditor
			End If
			Return _frmEditReferenzListItem
		End Get
	End Property

	''' <summary>
	''' Suffix that tells column settings of different lists apart. It is the numeric table enum,
	''' followed by the UF ID when that is above 0, otherwise by the Biotop ID when that is above 0.
	''' For example, table value 12 with ID_UF 5 gives "12_5", and with both IDs at 0 it gives "12".
	''' The UF ID wins when both IDs are set.
	''' </summary>
	<Browsable(False)>
	Private ReadOnly Property RegistryType As String
		Get

			If ReferenzEditor.List_ID_UF > 0 Then
				Return CInt(ReferenzEditor.List_Table.Table).ToString & "_" & ReferenzEditor.List_ID_UF.ToString
			ElseIf ReferenzEditor.List_ID_Biotop > 0 Then
				Return CInt(ReferenzEditor.List_Table.Table).ToString & "_" & ReferenzEditor.List_ID_Biotop.ToString
			Else
				Return CInt(ReferenzEditor.List_Table.Table).ToString
			End If
		End Get
	End Property

	''' <summary>
	''' Setting Nothing is ignored. Any other value reinitialises the control, which rebuilds the
	''' context menu once Application is also set.
	''' </summary>
	<Browsable(False)>
	Public Property ReferenzEditor As clsReferenzEditor
		Get
			Return _RefEditor
		End Get
		Set(value As clsReferenzEditor)
			If value Is Nothing Then Exit Property
			_RefEditor = value
			InitControl()
		End Set
	End Property

	''' <summary>
	''' Same rule as ReferenzEditor: Nothing is ignored, and each real assignment calls InitControl,
	''' so the two properties can be set in any order.
	''' </summary>
	<Browsable(False)>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			If value Is Nothing Then Exit Property
			_App = value
			InitControl()
		End Set
	End Property

	''' <summary>
	''' Loads the change log for the whole current list, passing the list's UF and Biotop IDs and 0
	''' for the last two arguments. It then hands the table to the host through ShowLogs, together
	''' with a message for the case where no changes exist.
	''' </summary>
	Public Sub ShowListLogs()
		If _Logs IsNot Nothing Then
			If TypeOf (_Logs) Is IDisposable Then _Logs?.Dispose()
			_Logs = Nothing
		End If

		_Logs = ReferenzEditor.Server_GetLogData(ReferenzEditor.List_Table.TableName,
			ReferenzEditor.List_Table.KeyFieldName, ReferenzEditor.List_ID_UF, ReferenzEditor.List_ID_Biotop, 0, 0)
		RaiseEvent ShowLogs(_Logs, ReferenzEditor.List_Table.Caption, $"Für diese Tabelle sind noch keine Änderungen vorhanden.")

	End Sub
#End Region

#Region "Methoden"

	''' <summary>
	''' Runs only when both _App and _RefEditor are set. It builds a fresh context menu on every
	''' call and discards the cached edit dialog so that it cannot keep working with an older
	''' editor.
	''' </summary>
	Private Sub InitControl()
		If _App Is Nothing Then Exit Sub
		If _RefEditor Is Nothing Then Exit Sub
		SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DownloadAdd16)
		ContextMenu_Init()
		_frmEditReferenzListItem?.Dispose()
		_frmEditReferenzListItem = Nothing
	End Sub

	''' <summary>
	''' Builds the whole context menu in display order: copy, add/edit/simplify, log items, the
	''' category and module submenus, then publish and discard. Every leaf is wired to Menu_Clicked,
	''' which tells the items apart by their numeric ID. GridGroupingEx_ContextMenuOeffnet shows and
	''' enables the items each time the menu opens.
	''' </summary>
	Private Sub ContextMenu_Init()

		With _App.NetObjects.RessourcenFiles

			Dim MenuText As String = ""
			Dim MenuItem As DevExpress.Utils.Menu.DXSubMenuItem
			Dim MenuSubItem As DevExpress.Utils.Menu.DXSubMenuItem

			_ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingEx)

			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_CopyValue, "Kopieren", .GetImage(eIcons16.Copy), "Kopieren", AddressOf Menu_Clicked)
			_MenuHelfer.TrennerSetzen(cCMenu_Seperator_CopyValue)

			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Add_Item, "Neuen Eintrag hinzufügen", .GetImage(eIcons16.Add16), "Neuen Eintrag hinzufügen...", AddressOf Menu_Clicked)
			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit_Item, "Eintrag bearbeiten", Nothing, "Eintrag bearbeiten...", AddressOf Menu_Clicked)
			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit_GeoItems_Simplify, "Elemente vereinfachen", Nothing, "Reduziert die Länge der Stützpunkte auf 5 Nachkommastellen", AddressOf Menu_Clicked)
			_MenuHelfer.TrennerSetzen(0)
			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit_Logs_Add, "Änderungsprotokolleintrag hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Naturschutzgebietsflaeche16), "Änderungslog hinzufügen", AddressOf Menu_Clicked)
			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit_Logs_Show, "Änderungsprotokoll anzeigen", Nothing, "Änderungslogs anzeigen", AddressOf Menu_Clicked)
			_MenuHelfer.TrennerSetzen(cCMenu_Seperator_Edit_Logs)

			' One submenu for each category enum value 1 to 7, titled with the enum description,
			' and each holding an on and an off entry.
			MenuItem = _MenuHelfer.UntermenuAnlegen(_ContextMenu, cCMenu_Edit_Kategorie, "Kategoriezuordnung", Nothing)
			For z As Integer = 1 To 7
				MenuText = clsEnums.GetEnumDescription(CType(z, clsEnums.eKategorie))
				MenuSubItem = _MenuHelfer.UntermenuAnlegen(MenuItem, cCMenu_Edit_Kategorie + z, MenuText, Nothing)
				_MenuHelfer.EintragAnlegen(MenuSubItem, cCMenu_Edit_Kategorie_On + z, "einschalten", .GetImage(eIcons16.Checkbox), "einschalten", AddressOf Menu_Clicked)
				_MenuHelfer.EintragAnlegen(MenuSubItem, cCMenu_Edit_Kategorie_Off + z, "ausschalten", .GetImage(eIcons16.CheckboxLeer16), "ausschalten", AddressOf Menu_Clicked)
			Next

			' Same layout for the module enum values 1 to 15.
			MenuItem = _MenuHelfer.UntermenuAnlegen(_ContextMenu, cCMenu_Edit_Modul, "Modulzuordnung", Nothing)
			For z As Integer = 1 To 15
				MenuText = clsEnums.GetEnumDescription(CType(z, clsEnums.eAddInType))
				MenuSubItem = _MenuHelfer.UntermenuAnlegen(MenuItem, cCMenu_Edit_Modul + z, MenuText, Nothing)
				_MenuHelfer.EintragAnlegen(MenuSubItem, cCMenu_Edit_Modul_On + z, "einschalten", .GetImage(eIcons16.Checkbox),
										   "einschalten", AddressOf Menu_Clicked)
				_MenuHelfer.EintragAnlegen(MenuSubItem, cCMenu_Edit_Modul_Off + z, "ausschalten", .GetImage(eIcons16.CheckboxLeer16),
										   "ausschalten", AddressOf Menu_Clicked)
			Next

			_MenuHelfer.TrennerSetzen(cCMenu_Seperator_Kategorie)

			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit_Commit, "Änderungen veröffentlichen", Nothing, "Ausgewählte Änderungen zum Server übertragen", AddressOf Menu_Clicked)
			_MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit_Cancel, "Änderungen zurücksetzen", Nothing, "Ausgewählte Änderungen verwerfen", AddressOf Menu_Clicked)

			GridGroupingEx.ContextMenuDev = _ContextMenu

		End With

	End Sub

	''' <summary>
	''' Reads the clicked item's ID from its Tag. A missing sender, a Tag that is not a number, or a
	''' Tag of 0 ends the call. Fixed IDs go straight to their action. Every other ID is checked
	''' against the on/off ranges, so 200003 sets Flag_3 to True and 500012 sets Modul_12 to False.
	''' </summary>
	Private Sub Menu_Clicked(sender As Object, e As EventArgs)
		Dim Item As Integer = 0
		Dim MI As DXMenuItem = TryCast(sender, DXMenuItem)
		If MI IsNot Nothing Then
			If IsNumber(MI.Tag) Then Item = CInt(MI.Tag)
		End If
		If Item = 0 Then Exit Sub

		Select Case Item
			Case cCMenu_CopyValue
				' Nothing is copied when the cell under the menu gave an empty value.
				If GridGroupingEx.LastContextMenuValue.Length = 0 Then Exit Sub
				System.Windows.Clipboard.SetText(GridGroupingEx.LastContextMenuValue)

			Case cCMenu_Add_Item
				AddItem()
			Case cCMenu_Edit_Item
				EditSelectedItem()
			Case cCMenu_Edit_Cancel
				EditSelectedCancel()
			Case cCMenu_Edit_Commit
				EditSelectedCommit()
			Case cCMenu_Edit_Logs_Add
				AddSelectedKBSLog()
			Case cCMenu_Edit_Logs_Show
				ShowSelectedKBSLogs()
			Case cCMenu_Edit_GeoItems_Simplify
				SimplifyGeoItems()
			Case Else
				' Category switches act only when the list has a Flag_1 field. Otherwise the loop
				' continues and the call ends at RefreshButtons without any change.
				For z As Integer = 1 To 7
					If Item = cCMenu_Edit_Kategorie_On + z Then
						If ReferenzEditor.List_Table.Fields.Contains("Flag_1") Then
							EditSelectedFlagField("Flag_" & z, True)
							Exit Sub
						End If
					End If
					If Item = cCMenu_Edit_Kategorie_Off + z Then
						If ReferenzEditor.List_Table.Fields.Contains("Flag_1") Then
							EditSelectedFlagField("Flag_" & z, False)
							Exit Sub
						End If
					End If
				Next
				' Module switches are not checked against the field list here. The context menu
				' only shows the module submenu when Modul_1 exists.
				For z As Integer = 1 To 15
					If Item = cCMenu_Edit_Modul_On + z Then
						EditSelectedFlagField("Modul_" & z, True)
						Exit Sub
					End If
					If Item = cCMenu_Edit_Modul_Off + z Then
						EditSelectedFlagField("Modul_" & z, False)
						Exit Sub
					End If
				Next

		End Select

		' Flag and module edits leave through Exit Sub above and skip this line, because
		' EditSelectedFlagField raises RefreshButtons itself.
		RaiseEvent RefreshButtons()

	End Sub

	''' <summary>
	''' Example: "Columns" becomes "Columns_12_5" for table value 12 with ID_UF 5.
	''' </summary>
	Private Function GetRegistryKey(KeyName As String) As String
		Return KeyName & "_" & RegistryType
	End Function

	''' <summary>
	''' Returns False and leaves the grid unchanged when the editor refuses the table. Otherwise it
	''' rebuilds the grid without keeping the filter and raises ListChanged.
	''' </summary>
	Public Function SetList(Table As clsTables.eTables, Optional ID_UF As Integer = 0, Optional ID_Biotop As Integer = 0) As Boolean

		If Not ReferenzEditor.Do_SetList(Table, ID_UF, ID_Biotop) Then
			Return False
		End If

		RefreshGrid()
		RaiseEvent ListChanged()
		Return True
	End Function

	''' <summary>
	''' Drops the cached edit dialog so that the next use creates a new one.
	''' </summary>
	Public Sub ResetOptionen()
		_frmEditReferenzListItem?.Dispose()
		_frmEditReferenzListItem = Nothing
	End Sub

	''' <summary>
	''' Asks for a text and inserts it as a local log entry for the one selected KBS or KBS-LRT
	''' record. The key values of the selection are joined with "|"; only a text that IsNumber
	''' accepts and that converts to 1 or more is used.
	''' </summary>
	Public Sub AddSelectedKBSLog()

		Dim sb As New StringBuilder
		Dim msg As String = ""
		Dim KBSLRT As Integer = 0
		Dim LRT As Integer = 0
		Dim ID As Integer = 0

		msg = GridGroupingEx.SelectedValues(ReferenzEditor.List_Table.KeyFieldName, "|", False)
		If Not IsNumber(msg) Then Exit Sub
		ID = CInt(msg)
		If ID < 1 Then Exit Sub

		Using InputForm As New Standard.Components.Forms.DevEx.frmInputExt

			With InputForm
				.Caption = _App.Version.AppTitle
				.IsShowHeader = True
				.HeaderText = "Änderungsprotokolleintrag hinzufügen"
				.Value = ""
				.IsMultiLine = True
				.Height = 250
				.Width = 550
				' Cancelling the input dialog, or entering only blanks (checked below), writes
				' nothing.
				If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
				msg = .Value.Trim
			End With

		End Using

		If msg = "" Then Exit Sub

		Select Case ReferenzEditor.List_Table.Table
			Case clsTables.eTables.tblFFHKBSLRT

				' New local log rows get negative keys counting down from the current minimum: a
				' minimum of -4 gives -5, while a minimum of 7 gives 6, which is then forced to
				' -1. The row is written with Flag_Sync 0, which marks it the same way as other
				' local changes in this control.
				KBSLRT = NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLRTLog) FROM tblFFHKBSLRTLog"), 0)
				KBSLRT -= 1
				If KBSLRT > -1 Then KBSLRT = -1

				sb.Append("INSERT INTO tblFFHKBSLRTLog (ID_KBSLRTLog, ID_KBSLRT,")
				sb.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")

				sb.Append(KBSLRT & "," & ID & ",")
				sb.Append(Standard.Components.clsGlobalFunctions.FormatValue(msg, True, True, "", Standard.BaseClasses.Enums.eDBMS.Undefiniert, False, False, False) & "," & FormatDate(Now(), ReferenzEditor.DataBase.Connection, False) & ",NULL,0,0,0)")

			Case clsTables.eTables.tblFFHKBS

				LRT = NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLog) FROM tblFFHKBSLog"), 0)
				LRT -= 1
				If LRT > -1 Then LRT = -1

				sb.Append("INSERT INTO tblFFHKBSLog (ID_KBSLog, ID_KBS,")
				sb.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")

				sb.Append(LRT & "," & ID & ",")
				sb.Append(Standard.Components.clsGlobalFunctions.FormatValue(msg, True, True, "", Standard.BaseClasses.Enums.eDBMS.Undefiniert, False, False, False) & "," & FormatDate(Now(), ReferenzEditor.DataBase.Connection, False) & ",NULL,0,0,0)")

		End Select


		' For tables other than the two KBS tables, nothing is appended to the statement.
		ReferenzEditor.DataBase_Execute(sb.ToString)

	End Sub

	''' <summary>
	''' Rounds every coordinate of each selected geographic item to six decimals and writes the new
	''' WKT back with Flag_Sync=0. All items are read in one query first, then each is handled
	''' separately with its own progress run.
	''' </summary>
	Public Sub SimplifyGeoItems()
		Dim SelectedList As List(Of String)
		Dim WKT As String, OrgName As String
		Dim geom As Geometry
		Dim coord As Coordinate
		Dim Value As Integer = 0
		Dim sb As New StringBuilder
		Dim Tsk As IProgressTask

		SelectedList = GridGroupingEx.SelectedValuesList(ReferenzEditor.List_Table.KeyFieldName)
		Tsk = ProgressService.Start(New clsProgressInfo With {
									.MinValue = 0, .MaxValue = 100, .Value = 0, .AllowCancel = True,
									.InfoText = "Stützpunkte werden vereinfacht... Bitte warten...", .Increment = 1,
									.CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})

		' Maps each item ID (trimmed text) to its WKT and name. When the query returns the same ID
		' twice, the first row is kept.
		Dim layers As New Dictionary(Of String, KeyValuePair(Of String, String))(StringComparer.Ordinal)
		Dim ids As New StringBuilder()
		For Each sid As String In SelectedList
			' Keys that are not numeric are left out of the IN list and so never reach the
			' database query.
			If Not IsNumber(sid) Then Continue For
			If ids.Length > 0 Then ids.Append(",")
			ids.Append(sid)
		Next
		If ids.Length > 0 Then
			Dim ds As DataSet = ReferenzEditor.DataBase_GetDataset(
                $"SELECT ID_GeographicItem, WKT, GeographicItem FROM tblGeographicItems WHERE ID_GeographicItem IN ({ids})")
			If ds IsNot Nothing AndAlso ds.Tables(0) IsNot Nothing Then
				For Each r As DataRow In ds.Tables(0).Rows
					Dim gid As String = NZ(r("ID_GeographicItem"), "").ToString.Trim
					If gid <> "" AndAlso Not layers.ContainsKey(gid) Then
						layers.Add(gid, New KeyValuePair(Of String, String)(
                                   NZ(r("WKT"), "").ToString,
                                   NZ(r("GeographicItem"), "").ToString))
					End If
				Next
			End If
		End If

		For Each Item As String In SelectedList

			Dim lyr As New KeyValuePair(Of String, String)
			' Items that the query did not return, or that have an empty WKT or name, are skipped.
			If Not layers.TryGetValue(Item, lyr) Then Continue For

			WKT = lyr.Key
			OrgName = lyr.Value

			If WKT.Trim = "" Then Continue For
			If OrgName.Trim = "" Then Continue For

			'jeweiligen Layer als Geometry einlesen (unvereinfacht)
			geom = Application.NetObjects.GISFunctions.WKTToGeometry(WKT)

			'Stützpunkte ermitteln und schrittweise durchlaufen
			Dim list() As Coordinate = geom.Coordinates

			' The progress range is reset for each item to its number of coordinates, so the bar
			' shows progress within the current item only.
			With Tsk
				.Value = 0
				.MaxValue = list.Length
				.FooterText = "Verarbeite: " & OrgName
				.IsShowFooterText = True
				System.Windows.Forms.Application.DoEvents()
			End With

			For i = 0 To list.Length - 1

				Tsk.PerformStep()
				coord = list(i)

				' For example, 13.123456789 becomes 13.123457.
				coord.X = Math.Round(coord.X, 6)
				coord.Y = Math.Round(coord.Y, 6)

				' Value counts coordinates across all items. Once it passes 100, every later
				' coordinate pumps the message loop so the progress dialog stays responsive and
				' can take a cancel request.
				Value += 1
				If Value > 100 Then
					System.Windows.Forms.Application.DoEvents()
				End If

				If Tsk.IsCancelRequested Then Exit For

			Next

			' The geometry is serialised and parsed again as a check. Text that cannot be parsed,
			' or a geometry that is not valid, leaves the item's stored row unchanged.
			WKT = geom.ToText
			geom = Nothing
			Try
				'vereinfachten Layer als Geometry einlesen (neue WKT im Text eingeben) 
				geom = _App.NetObjects.GISFunctions.WKTToGeometry(WKT)
				If Not geom.IsValid Then
					geom = Nothing
				End If
			Catch ex As Exception
				geom = Nothing
			End Try

			If geom IsNot Nothing Then

				sb.Clear()
				sb.Append("UPDATE tblGeographicItems ")
				' Flag_Sync=0 marks the item as a local change: it is drawn in red and can be
				' published or discarded like other edits.
				sb.Append("SET WKT=" & FormatValue(WKT, True, True, "", Standard.BaseClasses.Enums.eDBMS.Undefiniert, False, False, False) & ", Flag_Sync=0 ")
				sb.Append("WHERE ID_GeographicItem=" & Item)

				ReferenzEditor.DataBase_Execute(sb.ToString)

			End If

			' A cancel request stops processing of the remaining items. Items already written keep
			' their rounded WKT.
			If Tsk.IsCancelRequested Then Exit For

		Next

		If Tsk Is Nothing Then Exit Sub
		Tsk.Finish()
		Tsk = Nothing

	End Sub

	''' <summary>
	''' Shows the log entries of the one selected KBS or KBS-LRT record in a read-only table dialog,
	''' newest first. The key check matches AddSelectedKBSLog. Other tables return no data set and
	''' end the call.
	''' </summary>
	Public Sub ShowSelectedKBSLogs()

		Dim msg As String = ""
		Dim ID As Integer = 0

		Dim ds As DataSet = Nothing

		msg = GridGroupingEx.SelectedValues(ReferenzEditor.List_Table.KeyFieldName, "|", False)
		If Not IsNumber(msg) Then Exit Sub
		ID = CInt(msg)
		If ID < 1 Then Exit Sub

		Select Case ReferenzEditor.List_Table.Table
			Case clsTables.eTables.tblFFHKBSLRT
				ds = ReferenzEditor.DataBase_GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLRTLog WHERE ID_KBSLRT=" & ID & " ORDER BY Datum DESC")
			Case clsTables.eTables.tblFFHKBS
				ds = ReferenzEditor.DataBase_GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLog WHERE ID_KBS=" & ID & " ORDER BY Datum DESC")
		End Select

		If ds Is Nothing Then Exit Sub

		Using frmList As New Standard.Components.Forms.DevEx.frmShowTable

			With frmList.GridGroupingEx
				.AppTitle = _App.Version.AppTitle
				.InternContextmenuOnHeaders_ShowColumnSelector = False
				.InternContextmenuOnHeaders_ShowRemoveColumn = False
				.InternContextmenuOnHeaders_Enabled = False
				.MultiSelect = True
				.IsUseAlternatingRowColor = True
				.IsUseGridLines = True
				.IsReadOnly = True
				.FixedColumnWidths_Set("Datum", 100)
				.ColumnCaptions_Set("LogText", "Protokolleintrag")
				.BeginUpdate()
				.SetDataSource(ds.Tables(0), True, True)
				.EndUpdate(True)
				.Refresh()
				.SetColumnWidthsResizeToFit(500, True)
			End With

			' The heading comes from the selection's Kriterium column. When that is empty or
			' missing, "Bewertungskriterium" is used instead.
			msg = CStr(NZ(GridGroupingEx.SelectedValues("Kriterium", "|", False), ""))
			If msg.Trim = "" Then msg = "Bewertungskriterium"

			With frmList
				.Text = "Änderungsprotokoll"
				.Heading = msg
				.AnzahlAnzeigen(ds.Tables(0).Rows.Count)
				.ShowDialog(Me)
			End With

		End Using

	End Sub

	''' <summary>
	''' Rebinds the grid to the editor's current list through the filter bar. With PreserveFilter,
	''' the grid's filter row is saved first and restored after binding, and the filter bar keeps
	''' its own filter as well. Errors are rethrown wrapped in a German message. In every case the
	''' update is ended, column widths are adjusted and the cursor is reset.
	''' </summary>
	Public Sub RefreshGrid(Optional PreserveFilter As Boolean = False)
		Dim tmpFilter As String = ""

		Try
			UseWaitCursor = True
			Cursor = Cursors.WaitCursor
			If PreserveFilter Then tmpFilter = GridGroupingEx.FilterZeile
			SetGridOptions()

			PrepareFilter(PreserveFilter)

			With GridGroupingEx
				' Column lists, captions and the registry name and type must be set before
				' SetDataSource, so that the stored column layout for this list is used when
				' binding.
				.AllColumns = ReferenzEditor.List_AllFieldsList
				.StandardColumns = ReferenzEditor.List_StdFieldsList
				.ColumnCaptions = ReferenzEditor.List_ColumnCaptions
				.AppTitle = _App.Version.AppTitle
				.RegistryName = cRegistryName
				.RegistryType = RegistryType
				.BeginUpdate()
				.SetDataSource(SimpleFilterBar.BindingSource, False, True)
				' The Geometry column is always hidden, whatever the saved column selection says.
				.SpalteSichtbar("Geometry") = False
				.IsShowFilterBar = True
				If tmpFilter.Trim <> "" Then .FilterZeile = tmpFilter
			End With
		Catch ex As Exception
			Cursor = Cursors.Default
			UseWaitCursor = False
			Throw New Exception("Die Liste konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
		Finally
			GridGroupingEx.EndUpdate(True)
			GridGroupingEx.SpaltenbreitenAutomatischAnpassen(400)
			GridGroupingEx.Refresh()
			Cursor = Cursors.Default
			UseWaitCursor = False
		End Try
	End Sub

	''' <summary>
	''' Opens the edit dialog for a new record when the list may be edited. After OK,
	''' List_ResetDataTable runs before RefreshGrid, which reads List_DataTable through
	''' PrepareFilter, so the grid is rebuilt from the editor's list after the reset, keeping the
	''' filter.
	''' </summary>
	Public Sub AddItem()

		If Not ReferenzEditor.List_CanEdit() Then Exit Sub

		With frmEditReferenzListItem
			.SetList(ReferenzEditor.List_Table, ReferenzEditor.List_ID_UF, ReferenzEditor.List_ID_Biotop) 'Tabellennamen bereitstellen
			.ID_Value = 0 'wenn dieser Wert 0 ist wird ein neuer Datensatz angelegt, ansonsten der Datensatz mit der ID
		End With

		If frmEditReferenzListItem.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
		ReferenzEditor.List_ResetDataTable()
		RefreshGrid(True)

		RaiseEvent RefreshButtons()

	End Sub

	''' <summary>
	''' Sets one Boolean field ("1" or "0") on every selected record whose key is numeric. Each
	''' record is loaded, changed and stored on its own, and the grid is refreshed once at the end.
	''' </summary>
	Private Sub EditSelectedFlagField(FieldName As String, NewValue As Boolean)

		Dim tmpList As List(Of String) = GridGroupingEx.SelectedValuesList(ReferenzEditor.List_Table.KeyFieldName)

		For Each tmpValue As String In tmpList
			If Not IsNumber(tmpValue) Then Continue For

			ReferenzEditor.Do_SetItem(CInt(tmpValue))
			ReferenzEditor.Item_SetValue(FieldName, CStr(IIf(NewValue, "1", "0")))
			ReferenzEditor.Item_Store()

		Next

		ReferenzEditor.List_ResetDataTable()
		RefreshGrid(True)
		RaiseEvent RefreshButtons()

	End Sub

	''' <summary>
	''' After a Yes answer, collects the keys of the selected rows whose Flag_Sync is 0 and numeric,
	''' and hands them to Do_UpdateData to discard the local changes. Rows already in sync are
	''' skipped. With no qualifying rows, the list is still reset and the grid refreshed. The busy
	''' marker is always ended in Finally.
	''' </summary>
	Private Sub EditSelectedCancel()

		Dim Values As New List(Of Integer)

		Try
			If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Änderungen zurücksetzen?",
				"Möchten Sie die ausgewählten Änderungen wirklich zurücksetzen?",
				 _App.Version.AppTitle,
				MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

			Me.UseWaitCursor = True
			Me.Cursor = Cursors.WaitCursor

			_App.BusyStart("ReferenzCancel")

			For Each Row As DataRowView In GridGroupingEx.AusgewaehlteZeilen

				If CInt(NZ(Row("Flag_Sync"), 1)) <> 0 Then Continue For
				If IsNumber(NZ(Row(ReferenzEditor.List_Table.KeyFieldName), "")) = False Then Continue For
				Values.Add(NZ(Row(ReferenzEditor.List_Table.KeyFieldName), ""))

			Next

			If Values.Count > 0 Then
				ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, Values, False)
			End If

			ReferenzEditor.List_ResetDataTable()
			RefreshGrid(True)

			RaiseEvent ListChanged()
			RaiseEvent RefreshButtons()

		Catch ex As Exception
			UseWaitCursor = False
			Cursor = Cursors.Default
			Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)
		Finally
			UseWaitCursor = False
			Cursor = Cursors.Default
			_App.BusyEnd("ReferenzCancel")
		End Try

	End Sub

	''' <summary>
	''' Publishes the selected rows with Flag_Sync 0 through Do_SendData, using the same row filter
	''' as EditSelectedCancel. The confirmation only stops the call when the result is No.
	''' </summary>
	Private Sub EditSelectedCommit()

		Dim Values As New List(Of Integer)


		Try

			If ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?",
							  Microsoft.Samples.TaskDialogIcon.Warning, "Möchten Sie die ausgewählten Änderungen jetzt veröffentlichen?",
							  Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No, "", 200, "",
							  Microsoft.Samples.TaskDialogIcon.Information) = Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.tdcbuNein Then Exit Sub

			Me.UseWaitCursor = True
			Me.Cursor = Cursors.WaitCursor

			_App.BusyStart("ReferenzCommit")

			For Each Row As DataRowView In GridGroupingEx.AusgewaehlteZeilen

				If CInt(NZ(Row("Flag_Sync"), 1)) <> 0 Then Continue For
				If IsNumber(NZ(Row(ReferenzEditor.List_Table.KeyFieldName), "")) = False Then Continue For
				Values.Add(NZ(Row(ReferenzEditor.List_Table.KeyFieldName), ""))

			Next

			' Cleared before sending so that the check below only reports messages from this run.
			ReferenzEditor.Meldungen.Clear()

			If Values.Count > 0 Then
				ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, Values, False)
			End If

			ReferenzEditor.List_ResetDataTable()
			RefreshGrid(True)

			RaiseEvent ListChanged()
			RaiseEvent RefreshButtons()

			' The cursor is reset before the warning, which lists each message separated by blank
			' lines. Rows that were not published keep Flag_Sync 0 and stay in the list.
			If ReferenzEditor.Meldungen.Count > 0 Then
				UseWaitCursor = False
				Cursor = Cursors.Default
				Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Nicht alle Änderungen veröffentlicht",
					$"Nicht alle Änderungen wurden veröffentlicht:{vbCrLf}{vbCrLf}" &
					$"{String.Join($"{vbCrLf}{vbCrLf}", ReferenzEditor.Meldungen)}{vbCrLf}{vbCrLf}" &
					$"Die übrigen Änderungen bleiben in der Liste und können erneut veröffentlicht werden.", _App.Version.AppTitle,
					MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			End If

		Catch ex As Exception
			UseWaitCursor = False
			Cursor = Cursors.Default
			Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)
		Finally
			UseWaitCursor = False
			Cursor = Cursors.Default
			_App.BusyEnd("ReferenzCommit")
		End Try
	End Sub

	''' <summary>
	''' Opens the edit dialog for the selected record. The joined key must be numeric, so the dialog
	''' opens only when the selection yields a single key. After OK, the list is reset and the grid
	''' refreshed the same way as in AddItem.
	''' </summary>
	Public Sub EditSelectedItem()
		Dim msg As String = ""

		If GridGroupingEx.AnzahlAusgewaehlt = 0 Then Exit Sub
		If Not ReferenzEditor.List_CanEdit() Then Exit Sub

		msg = GridGroupingEx.SelectedValues(ReferenzEditor.List_Table.KeyFieldName, "|", False)
		If Not IsNumber(msg) Then Exit Sub
		If Not ReferenzEditor.List_CanEdit() Then Exit Sub

		With frmEditReferenzListItem
			.ColumnCaptions = ReferenzEditor.List_ColumnCaptions
			.SetList(ReferenzEditor.List_Table, ReferenzEditor.List_ID_UF, ReferenzEditor.List_ID_Biotop) 'Tabellennamen bereitstellen
			.ID_Value = CInt(msg) 'wenn dieser Wert 0 ist wird ein neuer Datensatz angelegt, ansonsten der Datensatz mit der ID
		End With

		If frmEditReferenzListItem.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
		ReferenzEditor.List_ResetDataTable()
		RefreshGrid(True)

		RaiseEvent RefreshButtons()

	End Sub

	''' <summary>
	''' The grid is always read-only and multi-select. Edits go only through the dialog and the menu
	''' actions, which work on the selection. Colours, grid lines and font come from the application
	''' options.
	''' </summary>
	Private Sub SetGridOptions()

		With GridGroupingEx
			.InternContextmenuOnHeaders_ShowColumnSelector = True
			.InternContextmenuOnHeaders_ShowRemoveColumn = True
			.InternContextmenuOnHeaders_Enabled = True
			.MultiSelect = True
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
			.IsReadOnly = True
			.BildlaufWaagerecht = Standard.Controls.DevEx.GridEx.eBildlauf.Ein
			.BildlaufSenkrecht = Standard.Controls.DevEx.GridEx.eBildlauf.Ein
		End With

	End Sub

	''' <summary>
	''' Without a list table it does nothing, so the grid keeps its old binding source. Otherwise
	''' the filter bar gets the table, receives focus, and applies any filter text it still holds.
	''' </summary>
	Private Sub PrepareFilter(Optional PreserveFilter As Boolean = False)

		If ReferenzEditor.List_DataTable Is Nothing Then Exit Sub

		SimpleFilterBar.SetDataTable(ReferenzEditor.List_DataTable, PreserveFilter)
		SimpleFilterBar.SetFocusToFilterText()
		If SimpleFilterBar.FilterText.Trim <> "" Then SimpleFilterBar.ApplyFilterText()

	End Sub

	''' <summary>
	''' Called whenever the filter bar swaps its BindingSource, for example after a filter change,
	''' so the grid always shows the filtered view. Errors are wrapped and rethrown, and Finally
	''' ends the grid update.
	''' </summary>
	Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
		Try
			UseWaitCursor = True
			Cursor = Cursors.WaitCursor
			With GridGroupingEx
				.BeginUpdate()
				.SetDataSource(BindingSource, False, True)
			End With
		Catch ex As Exception
			Cursor = Cursors.Default
			UseWaitCursor = False
			Throw New Exception("Die Datenbindung konnte nicht erfolgreich festgelegt werden.", ex)
		Finally
			GridGroupingEx.EndUpdate(True)
			GridGroupingEx.Refresh()
			Cursor = Cursors.Default
			UseWaitCursor = False
		End Try
	End Sub

	''' <summary>
	''' Removes a column from the stored column list by a case-insensitive match. When nothing is
	''' stored yet, the pipe-joined standard fields are passed as the default. Example:
	''' "ID|Name|Flag_1" minus "name" becomes "ID|Flag_1". Empty entries are dropped. The list is
	''' saved and the grid refreshed only when the column was found. The result is always True.
	''' </summary>
	Private Function RemoveColumn(ColumnName As String) As Boolean
		Dim ColumnList As String
		Dim sb As New StringBuilder
		Dim Splitted() As String
		Dim Found As Boolean = False

		For Each item As String In ReferenzEditor.List_StdFields
			If sb.ToString = "" Then
				sb.Append(item.ToString.Trim)
			Else
				sb.Append("|" & item.ToString.Trim)
			End If
		Next item

		ColumnList = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), sb.ToString)
		sb.Clear()
		Splitted = ColumnList.Split("|"c)
		For Each gef As String In Splitted
			If gef.Trim = "" Then
				Continue For
			ElseIf gef.Trim.ToLower = ColumnName.Trim.ToLower Then
				'Spalte weglassen
				Found = True
			Else
				If sb.ToString = "" Then
					sb.Append(gef.ToString.Trim)
				Else
					sb.Append("|" & gef.ToString.Trim)
				End If
			End If
		Next

		If Found Then
			_App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), sb.ToString)
			RefreshGrid(True)
		End If
		Return True

	End Function

	''' <summary>
	''' Fills the column-selection dialog, created once and reused, with every field of the list. A
	''' field is pre-checked when it appears in the stored column list, which defaults to the
	''' standard fields. The choice is saved in _ColSelection_ApplyButtonClick.
	''' </summary>
	Public Sub ShowColumnSelector()
		Dim ColumnList As String
		Dim sb As New StringBuilder
		Dim Splitted() As String
		Dim Found As Boolean

		If _ColSelection Is Nothing Then
			_ColSelection = New UserControls.DevEx.frmColumnSelection
			_ColSelection.Application = _App
		End If

		Cursor = Cursors.WaitCursor
		Refresh()

		_ColSelection.ClearTypes()

		For Each item As String In ReferenzEditor.List_StdFields
			If sb.ToString = "" Then
				sb.Append(item.ToString.Trim)
			Else
				sb.Append("|" & item.ToString.Trim)
			End If
		Next item

		ColumnList = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), sb.ToString)
		Splitted = ColumnList.Split("|"c)

		With _ColSelection
			'Die Tabelle selbst
			.AddType(ReferenzEditor.List_Table.TableName, Nothing)
			'Die einzelnen Spalten
			For Each item As String In ReferenzEditor.List_AllFields
				If item.Trim = "" Then
					Continue For
				End If
				Found = False
				' Case-insensitive and blank-trimmed comparison, the same rule RemoveColumn uses.
				For Each Column In Splitted
					If Column.ToLower.Trim = item.ToLower.Trim Then
						Found = True
						Exit For
					End If
				Next
				.AddTypeColumn(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_GetFieldCaption(item), item, Found)
			Next
			If ReferenzEditor.List_Table.Table = clsTables.eTables.tblGeographicItems Then
				Select Case _App.NetObjects.Access.DBMS(ReferenzEditor.DataBase.Connection)
					Case Standard.BaseClasses.Enums.eDBMS.PostgreSQL
						'Erstmal nur für Postgres, da dort die Geometry-Spalte als Binary-Objekt vorliegt.
						'Mit SQL Server sprengt die Anzeige das Grid, da die Spalte als Text vorliegt...

						Found = False
						For Each Column In Splitted
							If Column.ToLower.Trim = "WKTText".Trim.ToLower Then
								Found = True
								Exit For
							End If
						Next
						.AddTypeColumn(ReferenzEditor.List_Table.TableName, "WKT (Text)", "WKTText", Found)
				End Select
			End If
			.FillTypes()
			.SelectedType = ReferenzEditor.List_Table.TableName
		End With

		Cursor = Cursors.Default
		_ColSelection.ShowDialog(Me)
		Cursor = Cursors.Default

	End Sub

	''' <summary>
	''' A double click on any cell edits the selected record, with the same checks as the menu
	''' entry.
	''' </summary>
	Private Sub GridGroupingEx_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingEx.CellDoubleClick
		EditSelectedItem()
	End Sub

	''' <summary>
	''' Row headers are left alone. Data rows whose Flag_Sync is 0 are drawn in red, the same rows
	''' that publish and discard act on.
	''' </summary>
	Private Sub GridGroupingEx_ZelleFormatieren(e As Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingEx.ZelleFormatieren
		If e.IstZeilenkopf Then Exit Sub

		If Not CBool(NZ(e.Wert("Flag_Sync"), 0)) Then
			e.Textfarbe = Color.Red
		End If

		e.Umbrechen = False

	End Sub

	Private Sub GridGroupingEx_RemoveColumn(ColumnName As String) Handles GridGroupingEx.RemoveColumn
		RemoveColumn(ColumnName)
	End Sub

	Private Sub GridGroupingEx_ShowColumnSelector() Handles GridGroupingEx.ShowColumnSelector
		ShowColumnSelector()
	End Sub

	''' <summary>
	''' Builds the new column list in two steps. Columns already stored and still checked keep their
	''' stored order, in upper case and without duplicates. Newly checked columns are appended in
	''' the order CheckedItems returns them. Example: stored "ID|Name|Datum" with Datum, ID and Art
	''' checked gives "ID|DATUM|Art". When nothing is stored, all checked columns are appended in
	''' order.
	''' </summary>
	Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick

		Dim BackStr As New StringBuilder
		Dim ColumnSet As String
		Dim Splitted() As String
		Dim CheckItems As List(Of String)
		Dim KeepList As New List(Of String)
		Dim Copied As Boolean

		CheckItems = _ColSelection.CheckedItems(False)

		ColumnSet = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), "")
		Splitted = ColumnSet.Split("|"c)
		For Each Column As String In Splitted
			If Column.Trim = "" Then
				Continue For
			End If
			If KeepList.Contains(Column.Trim.ToUpper) Then
				Continue For
			Else
				KeepList.Add(Column.Trim.ToUpper)
			End If
		Next

		For Each Field As String In KeepList
			Copied = False
			For Each CheckedColumn In CheckItems
				If CheckedColumn.Trim.ToUpper = Field.Trim.ToUpper Then
					Copied = True
					Exit For
				End If
			Next
			If Copied Then
				If BackStr.Length > 0 Then
					BackStr.Append("|")
				End If
				BackStr.Append(Field.ToString.Trim)
			End If
		Next

		For Each Column In CheckItems
			Copied = False
			For Each Field As String In KeepList
				If Column.Trim.ToUpper = Field.Trim.ToUpper Then
					Copied = True
					Exit For
				End If
			Next
			If Not Copied Then
				If BackStr.Length > 0 Then
					BackStr.Append("|")
				End If
				BackStr.Append(Column.ToString.Trim)
			End If
		Next

		' Saved under the same registry key RefreshGrid reads, so the refresh below shows the new
		' layout.
		_App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), BackStr.ToString)

		RefreshGrid(True)

	End Sub

	''' <summary>
	''' Adjusts the menu to the current list and selection each time it opens. Adding and editing
	''' need List_CanEdit. The category and module submenus appear only when Flag_1 or Modul_1
	''' exist. Simplify appears only for lists with ID_GeographicItem. Log items appear only for the
	''' two KBS tables.
	''' </summary>
	Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet

		_MenuHelfer.Eintrag(cCMenu_Add_Item).Enabled = ReferenzEditor.List_CanEdit()
		_MenuHelfer.Eintrag(cCMenu_Edit_Item).Enabled = (GridGroupingEx.AnzahlAusgewaehlt > 0) And ReferenzEditor.List_CanEdit()
		_MenuHelfer.Eintrag(cCMenu_Edit_Kategorie).Visible = ReferenzEditor.List_AllFieldsList.Contains("Flag_1") And ReferenzEditor.List_CanEdit()
		_MenuHelfer.Eintrag(cCMenu_Edit_Modul).Visible = ReferenzEditor.List_AllFieldsList.Contains("Modul_1") And ReferenzEditor.List_CanEdit()
		_MenuHelfer.TrennerZeigen(cCMenu_Seperator_Kategorie, (ReferenzEditor.List_AllFieldsList.Contains("Flag_1") Or ReferenzEditor.List_AllFieldsList.Contains("Modul_1")) And ReferenzEditor.List_CanEdit())
		_MenuHelfer.Eintrag(cCMenu_Edit_GeoItems_Simplify).Visible = ReferenzEditor.List_AllFieldsList.Contains("ID_GeographicItem")

		' Publishing is enabled only when KannVeroeffentlichen is true, and the tooltip gives the
		' reason when it is not.
		With _MenuHelfer.Eintrag(cCMenu_Edit_Commit)
			.Enabled = ReferenzEditor.KannVeroeffentlichen
			.SuperTip = New DevExpress.Utils.SuperToolTip
			.SuperTip.Items.Add(If(ReferenzEditor.KannVeroeffentlichen,
				"Ausgewählte Änderungen zum Server übertragen",
				"Veröffentlichen ist nur aus einer ausgelieferten Fassung möglich. Einen lokal gebauten Stand (Version 0.0.0) weist der Referenzdienst ab."))
		End With

		Select Case ReferenzEditor.List_Table.Table
			Case clsTables.eTables.tblFFHKBS, clsTables.eTables.tblFFHKBSLRT
				_MenuHelfer.TrennerZeigen(cCMenu_Seperator_Edit_Logs, True)
				_MenuHelfer.Eintrag(cCMenu_Edit_Logs_Add).Visible = True
				_MenuHelfer.Eintrag(cCMenu_Edit_Logs_Show).Visible = True
				_MenuHelfer.Eintrag(cCMenu_Edit_Logs_Add).Enabled = (GridGroupingEx.AnzahlAusgewaehlt > 0) And
					ReferenzEditor.List_CanEdit
			Case Else
				_MenuHelfer.TrennerZeigen(cCMenu_Seperator_Edit_Logs, False)
				_MenuHelfer.Eintrag(cCMenu_Edit_Logs_Add).Visible = False
				_MenuHelfer.Eintrag(cCMenu_Edit_Logs_Show).Visible = False
		End Select

	End Sub

	''' <summary>
	''' Disposes both cached dialogs together with the control.
	''' </summary>
	Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As System.EventArgs) Handles Me.Disposed

		_ColSelection?.Dispose()
		_frmEditReferenzListItem?.Dispose()

	End Sub

#End Region

End Class
End Namespace
