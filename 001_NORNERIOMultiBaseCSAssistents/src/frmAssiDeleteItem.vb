' Shows a dialog that appears when the items to delete are still referenced in the database, and
' lets the user pick a replacement item or delete anyway. The caller fills the item list with
' AddDeleteItem before showing the form, since the Load handler calls FillData, which reads that
' list. FillData adds up each item's use counts into one table and fills the grid with it. It also
' sets the page texts from the first item's type and builds the SQL for the replacement list. The
' button on txtReplace runs that SQL in a list-search dialog and stores the picked GUID. After the
' form closes, the caller reads IsForceDelete and GUID_Replace.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles

Public Class frmAssiDeleteItem

	''' <summary>
	''' Items queued for deletion. The type of element 0 decides which branch FillData and
	''' txtReplace_ButtonClick take, so all items are expected to share one type.
	''' </summary>
	Private _DeleteItems As New List(Of Object)
	''' <summary>
	''' GUID picked in the list-search dialog. FillData clears it and txtReplace_ButtonClick
	''' overwrites it; it stays an empty string until the user confirms exactly one row.
	''' </summary>
	Private _GUID_Replace As String
	Private _ListSearch_SQL As String
	Private _ListSearch_Cols As List(Of String)
	''' <summary>
	''' The list-search defaults set here are overwritten by every supported branch of FillData
	''' before the search button can be used.
	''' </summary>
	Private _ListSearch_IndexColumn As Object = "GUID_Ort"
	Private _ListSearch_HeaderTitle As Object = "Ersatz-Ort auswählen"
	Private _ListSearch_Text As Object = "MultiBaseCS"
	''' <summary>
	''' Set by the constructor, then replaced in FillData with the Application of each item in the
	''' delete list.
	''' </summary>
	Private _App As clsApplication = Nothing


	Public ReadOnly Property IsForceDelete() As Boolean
		Get
			Return optForceDelete.Checked
		End Get
	End Property

	''' <summary>
	''' Returns the chosen GUID only while the replace option is selected. In force-delete mode the
	''' caller gets an empty string even if an item was picked earlier.
	''' </summary>
	Public ReadOnly Property GUID_Replace() As String
		Get
			If optReplaceItem.Checked Then
				Return _GUID_Replace
			Else
				Return ""
			End If
		End Get
	End Property

	''' <summary>
	''' Number of distinct items queued. AddDeleteItem skips duplicates, so adding the same object
	''' twice counts once.
	''' </summary>
	Public ReadOnly Property CountDeleteItems() As Integer
		Get
			Return _DeleteItems.Count
		End Get
	End Property


	''' <summary>
	''' Loads the same 58x58 warning icon into the normal, error and initial image slots, so the
	''' picture looks the same while loading and on failure.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication)
		Me.InitializeComponent()

		_App = Application

		PictureBox.ErrorImage = _App.NetObjects.RessourcenFiles.GetImage(eIcons64.garbage_warning, 58, 58)
		PictureBox.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons64.garbage_warning, 58, 58)
		PictureBox.InitialImage = _App.NetObjects.RessourcenFiles.GetImage(eIcons64.garbage_warning, 58, 58)

		' Finish stays enabled from the start because its click handler does the check instead of
		' the button state.
		WizardControl.FinishButton.Enabled = True
	End Sub

	Public Sub AddDeleteItem(ByVal Item As Object)
		' Contains uses the object's equality, so re-adding an item already in the list does
		' nothing and the list holds no duplicates.
		If Not _DeleteItems.Contains(Item) Then _DeleteItems.Add(Item)
	End Sub

	Public Sub RemoveDeleteItem(ByVal Item As Object)
		If _DeleteItems.Contains(Item) Then _DeleteItems.Remove(Item)
	End Sub

	''' <summary>
	''' Empties the whole list whatever argument is passed.
	''' </summary>
	Public Sub ClearDeleteItems(ByVal Item As Object)
		_DeleteItems.Clear()
	End Sub

	Private Sub WizardControlPage1_CancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page_Main.CancelClick
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	''' <summary>
	''' Closes with OK unless replace mode is selected and no replacement GUID has been chosen. In
	''' that case a warning is shown and the form stays open.
	''' </summary>
	Private Sub WizardControlPage1_FinishClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page_Main.FinishClick
		If optReplaceItem.Checked Then
			If clsGlobalFunctions.GUID_Empty(_GUID_Replace) Then
				MessageBox.Show("Es wurde kein Ersatzelement ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Return
			End If
		End If

		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	''' <summary>
	''' FillData runs on Load and not in the constructor, so items added after construction but
	''' before showing are taken into account.
	''' </summary>
	Private Sub frmAssiDeleteItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		FillData()
	End Sub

	''' <summary>
	''' Sets up the wizard page for the type of the first queued item and adds up every item's use
	''' counts into DC. It builds a comma-separated GUID list of the items being deleted. It closes
	''' the form at once when the list is empty, when the type is not handled, or when no use is
	''' counted.
	''' </summary>
	Private Sub FillData()
		Dim DC As New clsDataCounter()
		Dim DS As clsDataCounter
		Dim GUIDs As New System.Text.StringBuilder()

		WizardControl.CancelButton.Text = "&Abbrechen"
		WizardControl.FinishButton.Text = "&Übernehmen"
		' Only a single page is used, so the Next and Back buttons are hidden and Finish is
		' relabelled.
		WizardControl.NextButton.Visible = False
		WizardControl.BackButton.Visible = False
		WizardControl.FinishButton.Enabled = True

		' Replacing is the default choice; the user must actively switch to force delete.
		optReplaceItem.Checked = True

		With PictureBox
			.Visible = True
			.BorderStyle = BorderStyle.None
		End With

		_GUID_Replace = ""

		' With nothing to delete, the dialog closes at once with Cancel and no replacement.
		If _DeleteItems.Count = 0 Then
			_GUID_Replace = ""
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
			Me.Close()
			Exit Sub
		End If

		' Only element 0 is type-checked; the following items are cast with TryCast to the same
		' type.
		If TypeOf _DeleteItems.Item(0) Is clsBeobachter Then
			' For each item, the entries of its UseStatus counter (key, count and tag at index i)
			' are passed to DC.Addition. The grid then shows the uses of all selected items in one
			' table.
			For Each xx In _DeleteItems
				Dim Beobachter = TryCast(xx, clsBeobachter)
				_App = Beobachter.Application
				If Beobachter IsNot Nothing Then
					DS = Beobachter.UseStatus
					For i = 0 To (DS.Items - 1)
						DC.Addition(DS.Item_Key(i), DS.Item_Count(i), DS.Item_Tag(i))
					Next
				End If
				' The separator is written only before the second and later GUIDs. Two items with
				' formatted values g1 and g2 give "g1" and then "g1,g2", which fills the NOT ...
				' IN (...) clause.
				If GUIDs.ToString.Trim = "" Then
					GUIDs.Append(clsGlobalFunctions.FormatGUID(Beobachter.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))
				Else
					GUIDs.Append("," & clsGlobalFunctions.FormatGUID(Beobachter.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))
				End If
			Next

			Page_Main.Title = "Beobachter ersetzen"
			txtReplace.Label = "Neuer Beobachter:"
			txtReplace.ButtonToolTip = "Neuen Beobachter auswählen..."

			Page_Main.Text = "Beobachter ersetzen"
			optReplaceItem.Text = "Beobachter ersetzen"
			optForceDelete.Text = "Beobachter trotzdem löschen"
			' A count of exactly one picks the singular description; two or more pick the plural
			' text.
			Select Case _DeleteItems.Count
				Case 1
					Page_Main.Description = "Der zu löschende Beobachter wird in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie einen neuen Beobachter als Ersatz."
				Case Else
					Page_Main.Description = "Die zu löschenden Beobachter werden in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie einen neuen Beobachter als Ersatz."
			End Select

			' The replacement query excludes the items being deleted, rows flagged deleted or
			' hidden, and rows with no name. The empty-name test is written per database: IS NULL
			' for Access, COALESCE for SQL Server, and ISNULL otherwise.
			Select Case _App.Database.DBMS
				Case eDBMS.eAccess
					_ListSearch_SQL = "SELECT GUID_Beobachter,Beobachter,Ort,Bemerkung FROM tblBeobachter WHERE NOT GUID_Beobachter IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT Beobachter IS NULL ORDER BY Beobachter"
				Case eDBMS.eSQLServer
					_ListSearch_SQL = "SELECT GUID_Beobachter,Beobachter,Ort,Bemerkung FROM tblBeobachter WHERE NOT GUID_Beobachter IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT COALESCE(Beobachter,'')='' ORDER BY Beobachter"
				Case Else
					_ListSearch_SQL = "SELECT GUID_Beobachter,Beobachter,Ort,Bemerkung FROM tblBeobachter WHERE NOT GUID_Beobachter IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT ISNULL(Beobachter,'')='' ORDER BY Beobachter"
			End Select
			' Columns shown in the list-search dialog. The GUID column is passed separately as the
			' index column and is hidden there.
			_ListSearch_Cols = New List(Of String)
			_ListSearch_Cols.Add("Beobachter")
			_ListSearch_Cols.Add("Ort")
			_ListSearch_Cols.Add("Bemerkung")
			_ListSearch_IndexColumn = "GUID_Beobachter"
			_ListSearch_Text = "MultiBaseCS"
			_ListSearch_HeaderTitle = "Ersatz-Beobachter auswählen"


		ElseIf TypeOf _DeleteItems.Item(0) Is clsHerkunft Then
			For Each xx In _DeleteItems
				Dim Herkunft = TryCast(xx, clsHerkunft)
				_App = Herkunft.Application
				If Herkunft IsNot Nothing Then
					DS = Herkunft.UseStatus
					For i = 0 To (DS.Items - 1)
						DC.Addition(DS.Item_Key(i), DS.Item_Count(i), DS.Item_Tag(i))
					Next
				End If
				If GUIDs.ToString.Trim = "" Then
					GUIDs.Append(clsGlobalFunctions.FormatGUID(Herkunft.GUID_Herkunft, _App.Database.OLEDBConnection, ",", True))
				Else
					GUIDs.Append("," & clsGlobalFunctions.FormatGUID(Herkunft.GUID_Herkunft, _App.Database.OLEDBConnection, ",", True))
				End If
			Next

			Page_Main.Title = "Herkunft ersetzen"
			txtReplace.Label = "Neue Herkunft:"
			txtReplace.ButtonToolTip = "Neue Herkunft auswählen..."

			Page_Main.Text = "Herkunft ersetzen"
			optReplaceItem.Text = "Herkunft ersetzen"
			optForceDelete.Text = "Herkunft trotzdem löschen"
			Select Case _DeleteItems.Count
				Case 1
					Page_Main.Description = "Die zu löschende Herkunft wird in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Herkunft als Ersatz."
				Case Else
					Page_Main.Description = "Die zu löschenden Herkünfte werden in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Herkunft als Ersatz."
			End Select

			Select Case _App.Database.DBMS
				Case eDBMS.eAccess
					_ListSearch_SQL = "SELECT GUID_Herkunft,Herkunft,Bemerkung FROM tblHerkunft WHERE NOT GUID_Herkunft IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT Herkunft IS NULL ORDER BY Herkunft"
				Case eDBMS.eSQLServer
					_ListSearch_SQL = "SELECT GUID_Herkunft,Herkunft,Bemerkung FROM tblHerkunft WHERE NOT GUID_Herkunft IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT COALESCE(Herkunft,'')='' ORDER BY Herkunft"
				Case Else
					_ListSearch_SQL = "SELECT GUID_Herkunft,Herkunft,Bemerkung FROM tblHerkunft WHERE NOT GUID_Herkunft IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT ISNULL(Herkunft,'')='' ORDER BY Herkunft"
			End Select
			_ListSearch_Cols = New List(Of String)
			_ListSearch_Cols.Add("Herkunft")
			_ListSearch_Cols.Add("Bemerkung")
			_ListSearch_IndexColumn = "GUID_Herkunft"
			_ListSearch_Text = "MultiBaseCS"
			_ListSearch_HeaderTitle = "Ersatz-Herkunft auswählen"


		ElseIf TypeOf _DeleteItems.Item(0) Is clsAtlas Then
			For Each xx In _DeleteItems
				Dim Atlas = TryCast(xx, clsAtlas)
				_App = Atlas.Application
				If Atlas IsNot Nothing Then
					DS = Atlas.UseStatus
					For i = 0 To (DS.Items - 1)
						DC.Addition(DS.Item_Key(i), DS.Item_Count(i), DS.Item_Tag(i))
					Next
				End If
				If GUIDs.ToString.Trim = "" Then
					GUIDs.Append(clsGlobalFunctions.FormatGUID(Atlas.GUID_Atlas, _App.Database.OLEDBConnection, ",", True))
				Else
					GUIDs.Append("," & clsGlobalFunctions.FormatGUID(Atlas.GUID_Atlas, _App.Database.OLEDBConnection, ",", True))
				End If
			Next

			Page_Main.Title = "Atlas ersetzen"
			txtReplace.Label = "Neuer Atlas:"
			txtReplace.ButtonToolTip = "Neuen Atlas auswählen..."

			Page_Main.Text = "Atlas ersetzen"
			optReplaceItem.Text = "Atlas ersetzen"
			optForceDelete.Text = "Atlas trotzdem löschen"
			Select Case _DeleteItems.Count
				Case 1
					Page_Main.Description = "Der zu löschende Atlas wird in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie einen neuen Atlas als Ersatz."
				Case Else
					Page_Main.Description = "Die zu löschenden Atlanten werden in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie einen neuen Atlas als Ersatz."
			End Select


			Select Case _App.Database.DBMS
				Case eDBMS.eAccess
					_ListSearch_SQL = "SELECT GUID_Atlas,Atlas,Bemerkung FROM tblAtlas WHERE NOT GUID_Atlas IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT Atlas IS NULL ORDER BY Atlas"
				Case eDBMS.eSQLServer
					_ListSearch_SQL = "SELECT GUID_Atlas,Atlas,Bemerkung FROM tblAtlas WHERE NOT GUID_Atlas IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT COALESCE(Atlas,'')='' ORDER BY Atlas"
				Case Else
					_ListSearch_SQL = "SELECT GUID_Atlas,Atlas,Bemerkung FROM tblAtlas WHERE NOT GUID_Atlas IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT ISNULL(Atlas,'')='' ORDER BY Atlas"
			End Select
			_ListSearch_Cols = New List(Of String)
			_ListSearch_Cols.Add("Atlas")
			_ListSearch_Cols.Add("Bemerkung")
			_ListSearch_IndexColumn = "GUID_Atlas"
			_ListSearch_Text = "MultiBaseCS"
			_ListSearch_HeaderTitle = "Ersatz-Atlas auswählen"

		ElseIf TypeOf _DeleteItems.Item(0) Is clsSammlung Then
			For Each xx In _DeleteItems
				Dim Sammlung = TryCast(xx, clsSammlung)
				_App = Sammlung.Application
				If Sammlung IsNot Nothing Then
					DS = Sammlung.UseStatus
					For i = 0 To (DS.Items - 1)
						DC.Addition(DS.Item_Key(i), DS.Item_Count(i), DS.Item_Tag(i))
					Next
				End If
				If GUIDs.ToString.Trim = "" Then
					GUIDs.Append(clsGlobalFunctions.FormatGUID(Sammlung.GUID_Sammlung, _App.Database.OLEDBConnection, ",", True))
				Else
					GUIDs.Append("," & clsGlobalFunctions.FormatGUID(Sammlung.GUID_Sammlung, _App.Database.OLEDBConnection, ",", True))
				End If
			Next

			Page_Main.Title = "Sammlung ersetzen"
			txtReplace.Label = "Neue Sammlung:"
			txtReplace.ButtonToolTip = "Neue Sammlung auswählen..."

			Page_Main.Text = "Sammlung ersetzen"
			optReplaceItem.Text = "Sammlung ersetzen"
			optForceDelete.Text = "Sammlung trotzdem löschen"
			Select Case _DeleteItems.Count
				Case 1
					Page_Main.Description = "Die zu löschende Sammlung wird in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Sammlung als Ersatz."
				Case Else
					Page_Main.Description = "Die zu löschenden Sammlungen werden in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Sammlung als Ersatz."
			End Select

			Select Case _App.Database.DBMS
				Case eDBMS.eAccess
					_ListSearch_SQL = "SELECT GUID_Sammlung,Sammlung,Bemerkung FROM tblSammlung WHERE NOT GUID_Sammlung IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT Sammlung IS NULL ORDER BY Sammlung"
				Case eDBMS.eSQLServer
					_ListSearch_SQL = "SELECT GUID_Sammlung,Sammlung,Bemerkung FROM tblSammlung WHERE NOT GUID_Sammlung IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT COALESCE(Sammlung,'')='' ORDER BY Sammlung"
				Case Else
					_ListSearch_SQL = "SELECT GUID_Sammlung,Sammlung,Bemerkung FROM tblSammlung WHERE NOT GUID_Sammlung IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT ISNULL(Sammlung,'')='' ORDER BY Sammlung"
			End Select
			_ListSearch_Cols = New List(Of String)
			_ListSearch_Cols.Add("Sammlung")
			_ListSearch_Cols.Add("Bemerkung")
			_ListSearch_IndexColumn = "GUID_Sammlung"
			_ListSearch_Text = "MultiBaseCS"
			_ListSearch_HeaderTitle = "Ersatz-Sammlung auswählen"

		ElseIf TypeOf _DeleteItems.Item(0) Is clsLiteratur Then
			For Each xx In _DeleteItems
				Dim Literatur = TryCast(xx, clsLiteratur)
				_App = Literatur.Application
				If Literatur IsNot Nothing Then
					DS = Literatur.UseStatus
					For i = 0 To (DS.Items - 1)
						DC.Addition(DS.Item_Key(i), DS.Item_Count(i), DS.Item_Tag(i))
					Next
				End If
				If GUIDs.ToString.Trim = "" Then
					GUIDs.Append(clsGlobalFunctions.FormatGUID(Literatur.GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
				Else
					GUIDs.Append("," & clsGlobalFunctions.FormatGUID(Literatur.GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
				End If
			Next

			Page_Main.Title = "Literatur ersetzen"
			txtReplace.Label = "Neue Literatur:"
			txtReplace.ButtonToolTip = "Neue Literatur auswählen..."

			Page_Main.Text = "Literatur ersetzen"
			optReplaceItem.Text = "Literatur ersetzen"
			optForceDelete.Text = "Literatur trotzdem löschen"
			' For Literatur the force-delete option is disabled, so only replacement remains.
			optForceDelete.Enabled = False
			Select Case _DeleteItems.Count
				Case 1
					Page_Main.Description = "Die zu löschende Literatur wird in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Literatur als Ersatz."
				Case Else
					Page_Main.Description = "Die zu löschenden Literaturen werden in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Literatur als Ersatz."
			End Select

			Select Case _App.Database.DBMS
				Case eDBMS.eAccess
					_ListSearch_SQL = "SELECT GUID_Literatur,Titel,Autor,Jahr FROM tblLiteratur WHERE NOT GUID_Literatur IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT Titel IS NULL ORDER BY Literatur"
				Case eDBMS.eSQLServer
					_ListSearch_SQL = "SELECT GUID_Literatur,Titel,Autor,Jahr FROM tblLiteratur WHERE NOT GUID_Literatur IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT COALESCE(Titel,'')='' ORDER BY Literatur"
				Case Else
					_ListSearch_SQL = "SELECT GUID_Literatur,Titel,Autor,Jahr FROM tblLiteratur WHERE NOT GUID_Literatur IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND NOT ISNULL(Titel,'')='' ORDER BY Literatur"
			End Select
			_ListSearch_Cols = New List(Of String)
			_ListSearch_Cols.Add("Titel")
			_ListSearch_Cols.Add("Autor")
			_ListSearch_Cols.Add("Jahr")
			_ListSearch_IndexColumn = "GUID_Literatur"
			_ListSearch_Text = "MultiBaseCS"
			_ListSearch_HeaderTitle = "Ersatz-Literatur auswählen"

		ElseIf TypeOf _DeleteItems.Item(0) Is clsRegion Then
			For Each xx In _DeleteItems
				Dim Region = TryCast(xx, clsRegion)
				_App = Region.Application
				If Region IsNot Nothing Then
					DS = Region.UseStatus
					For i = 0 To (DS.Items - 1)
						DC.Addition(DS.Item_Key(i), DS.Item_Count(i), DS.Item_Tag(i))
					Next
				End If
				If GUIDs.ToString.Trim = "" Then
					GUIDs.Append(clsGlobalFunctions.FormatGUID(Region.GUID_Region, _App.Database.OLEDBConnection, ",", True))
				Else
					GUIDs.Append("," & clsGlobalFunctions.FormatGUID(Region.GUID_Region, _App.Database.OLEDBConnection, ",", True))
				End If
			Next

			Page_Main.Title = "Region ersetzen"
			txtReplace.Label = "Neue Region:"
			txtReplace.ButtonToolTip = "Neue Region auswählen..."

			Page_Main.Text = "Region ersetzen"
			optReplaceItem.Text = "Region ersetzen"
			optForceDelete.Text = "Region trotzdem löschen"
			optForceDelete.Enabled = False
			Select Case _DeleteItems.Count
				Case 1
					Page_Main.Description = "Die zu löschende Region wird in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Region als Ersatz."
				Case Else
					Page_Main.Description = "Die zu löschenden Regionen werden in der Datenbank verwendet." & vbNewLine & "Bitte wählen Sie eine neue Region als Ersatz."
			End Select

			' Region uses a single query for every database type and has no empty-name filter.
			_ListSearch_SQL = "SELECT GUID_Region,Region,Euring FROM tblRegionen WHERE NOT GUID_Region IN (" & GUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 ORDER BY Region"
			_ListSearch_Cols = New List(Of String)
			_ListSearch_Cols.Add("Region")
			_ListSearch_Cols.Add("Euring")
			_ListSearch_IndexColumn = "GUID_Region"
			_ListSearch_Text = "MultiBaseCS"
			_ListSearch_HeaderTitle = "Ersatz-Region auswählen"

		Else
			_GUID_Replace = ""
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
			Me.Close()
			Exit Sub
		End If

		' A total use count of zero means nothing references the items, so the dialog returns OK
		' with no replacement.
		If DC.Sum = 0 Then
			_GUID_Replace = ""
			Me.DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		End If

		' Binds the aggregated DC table. Its Key column is hidden, Count is shown narrow and
		' centred, and Tag describes where the element is used.
		With DataGridView
			.DataSource = DC.DataTable
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.AllowUserToOrderColumns = False
			.AllowUserToResizeColumns = False
			.AllowUserToResizeRows = False
			.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
			.Columns("Key").Visible = False
			.Columns("Count").HeaderText = "Anzahl"
			.Columns("Count").Width = 50
			.Columns("Count").DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomCenter
			.Columns("Tag").HeaderText = "Verwendung des Elementes in der Datenbank"
			.RowHeadersVisible = False
			.ReadOnly = True

			' Sorts the rows by usage description so the same kind of use groups together.
			.Sort(.Columns("Tag"), ComponentModel.ListSortDirection.Ascending)
		End With

	End Sub

	''' <summary>
	''' Opens a list-search dialog over the query FillData built and stores the single selected GUID
	''' as the replacement. It then loads that item by GUID to show its display name in txtReplace.
	''' </summary>
	Private Sub txtReplace_ButtonClick() Handles txtReplace.ButtonClick

		Dim ListSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
		Dim GUID As String
		Dim DT As Data.DataSet

		' Shows the wait cursor while the query runs; DoEvents lets the cursor change appear
		' before the data is loaded.
		Cursor = Cursors.WaitCursor
		UseWaitCursor = True
		Application.DoEvents()
		_App.NetObjects.Functions.SetStyle_ListSearch(ListSearch, _App)

		With ListSearch
			' Runs _ListSearch_SQL on the current connection and transaction and uses the first
			' result table as the list source.
			DT = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _ListSearch_SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			.Datatable = DT.Tables(0)
			.IndexColumn = _ListSearch_IndexColumn
			.HeaderTitle = _ListSearch_HeaderTitle
			.Text = _ListSearch_Text
			.ShowIndexColumn = False
			.VisibleColumns = _ListSearch_Cols
			.MultiSelect = False

		End With

		Cursor = Cursors.Default
		UseWaitCursor = False
		Application.DoEvents()

		GUID = ""
		' A GUID is taken only when the dialog returns OK with exactly one selected value.
		' Otherwise GUID stays an empty string.
		If ListSearch.ShowDialog() = DialogResult.OK Then
			If ListSearch.SelectedValues.Count = 1 Then
				GUID = ListSearch.SelectedValues.Item(0).ToString
			End If
		End If
		ListSearch.Dispose()

		' Picks the same type branch as FillData and builds that type from the chosen GUID to show
		' its readable name (Titel for Literatur).
		If TypeOf _DeleteItems.Item(0) Is clsBeobachter Then
			Dim Beobachter As New clsBeobachter(_App, GUID)
			txtReplace.Value = Beobachter.Beobachter
		ElseIf TypeOf _DeleteItems.Item(0) Is clsHerkunft Then
			Dim Herkunft As New clsHerkunft(_App, GUID)
			txtReplace.Value = Herkunft.Herkunft
		ElseIf TypeOf _DeleteItems.Item(0) Is clsAtlas Then
			Dim Atlas As New clsAtlas(_App, GUID)
			txtReplace.Value = Atlas.Atlas
		ElseIf TypeOf _DeleteItems.Item(0) Is clsSammlung Then
			Dim Sammlung As New clsSammlung(_App, GUID)
			txtReplace.Value = Sammlung.Sammlung
		ElseIf TypeOf _DeleteItems.Item(0) Is clsLiteratur Then
			Dim Literatur As New clsLiteratur(_App, GUID)
			txtReplace.Value = Literatur.Titel
		ElseIf TypeOf _DeleteItems.Item(0) Is clsRegion Then
			Dim Region As New clsRegion(_App, GUID)
			txtReplace.Value = Region.Region
		End If

		' Always overwritten, so cancelling the picker clears a replacement chosen earlier.
		' FinishClick then blocks in replace mode.
		_GUID_Replace = GUID

		Cursor = Cursors.Default
		UseWaitCursor = False
		Application.DoEvents()

	End Sub

	''' <summary>
	''' Sizes the description label once the form is shown. It leaves 30 logical units of margin
	''' without an image and 97 with one, converted to device pixels so the layout follows the DPI
	''' scaling.
	''' </summary>
	Private Sub frmAssiDeleteItem_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		If PictureBox.Image Is Nothing Then
			lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
		Else
			lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
		End If
	End Sub

End Class
