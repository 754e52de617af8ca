' Shows and edits the general record of one species node: its names, author, abbreviation, type,
' secundum and taxon status, plus a read-only property grid of IDs, category, group and ID
' mappings. The host sets both Application and ReferenzEditor, in either order. Once both are
' known, InitControl loads the icons, fills the drop-downs and builds the two context menus.
' SetNewArtNode swaps the node after storing the previous one, and RefreshData then loads the new
' one. Field edits stay in the text boxes until Store writes them through the editor and raises
' DataChanged. The commit and cancel buttons open menus whose items go through Menu_Clicked, which
' stores first, then sends or resets the node's rows in batches and raises ReloadData.
Imports System.Windows.Forms
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Public Class ctlReferenzEditArtAllgemein
	Const cRegistryName As String = "Forms.ctlReferenzEditArtAllgemein"

	Private _App As clsApplication					'Die aktuelle Application
	''' <summary>
	''' Editor that owns the species data. Every read, write, rights check and sync call in this
	''' control goes through it. InitControl, RefreshData and RefreshButtons return early while it
	''' is Nothing.
	''' </summary>
	Private _RefEditor As clsReferenzEditor = Nothing
	''' <summary>
	''' Node currently shown, replaced only through SetNewArtNode. An ID_Art of 0 marks a group or
	''' category node, which RefreshData displays but Store skips.
	''' </summary>
	Private _ArtNode As clsArtNodeData = Nothing

	''' <summary>
	''' Raised only after Store has written changed data through the editor and reloaded the view.
	''' </summary>
	Public Event DataChanged()
	''' <summary>
	''' Raised after a publish or discard run, once this control has reloaded, so the host can
	''' reload whatever else shows this node.
	''' </summary>
	Public Event ReloadData()

	''' <summary>
	''' Both menus are rebuilt on each InitControl call and reused between clicks. All their items
	''' share the Menu_Clicked handler, which tells them apart by their numeric Tag.
	''' </summary>
	Private WithEvents _ContextMenu_Send As New ContextMenuStrip
	Private WithEvents _ContextMenu_Cancel As New ContextMenuStrip

	''' <summary>
	''' Menu tags: the 1000 range publishes and the 2000 range discards. Menu_Clicked relies on
	''' every discard tag being at least cCMenu_CancelAll, so a discard still proceeds when Store
	''' fails.
	''' </summary>
	Private Const cCMenu_SendAll As Integer = 1001
	Private Const cCMenu_SendArt As Integer = 1002
	Private Const cCMenu_SendMemo As Integer = 1003
	Private Const cCMenu_SendDetails As Integer = 1004

	Private Const cCMenu_CancelAll As Integer = 2001
	Private Const cCMenu_CancelArt As Integer = 2002
	Private Const cCMenu_CancelMemo As Integer = 2003
	Private Const cCMenu_CancelDetails As Integer = 2004

	''' <summary>
	''' When True, Store does nothing and reports success. Switching nodes or choosing a menu item
	''' then no longer writes the text boxes back.
	''' </summary>
	Private _CancelSave As Boolean = False
	<System.ComponentModel.Browsable(False)>
	Public Property CancelSave() As Boolean
		Get
			Return _CancelSave
		End Get
		Set(ByVal aValue As Boolean)
			_CancelSave = aValue
		End Set
	End Property

	''' <summary>
	''' Non-numeric drop-down text, including an empty box, reads as 0. That value falls into the
	''' do-nothing branch of Store's status check.
	''' </summary>
	Private ReadOnly Property ID_TaxaStatus() As Integer
		Get
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtTaxaStatus.Value) = False Then Return 0
			Return CInt(txtTaxaStatus.Value)
		End Get
	End Property

	''' <summary>
	''' Both a non-numeric value and 0 fall back to 140. RefreshData makes the same substitution
	''' when loading, so the type Store writes is never 0.
	''' </summary>
	Private ReadOnly Property ID_ArtenTyp() As Integer
		Get
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArtenTyp.Value) = False Then Return 140
			If CInt(txtArtenTyp.Value) = 0 Then Return 140

			Return CInt(txtArtenTyp.Value)
		End Get
	End Property


	''' <summary>
	''' Non-numeric text reads as 0, and that 0 is what Store writes for ID_Secundum.
	''' </summary>
	Private ReadOnly Property ID_Secundum() As Integer
		Get
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtSecundum.Value) = False Then Return 0
			Return CInt(txtSecundum.Value)
		End Get
	End Property

	<System.ComponentModel.Browsable(False)>
	Public ReadOnly Property ArtNode() As clsArtNodeData
		Get
			Return _ArtNode
		End Get
	End Property

	''' <summary>
	''' Nothing is ignored, so the previous application stays in place. Each non-Nothing assignment
	''' runs InitControl again.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal aValue As clsApplication)
			If aValue Is Nothing Then Exit Property
			_App = aValue
			InitControl()
		End Set
	End Property

	''' <summary>
	''' Setting the editor also runs InitControl again. Because both setters call it, initialization
	''' happens as soon as the second of the two is set, whichever that is.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public Property ReferenzEditor() As clsReferenzEditor
		Get
			Return _RefEditor
		End Get
		Set(ByVal aValue As clsReferenzEditor)
			If aValue Is Nothing Then Exit Property
			_RefEditor = aValue
			InitControl()
		End Set
	End Property

	''' <summary>
	''' Public so the host can re-initialize. It does nothing until both the application and the
	''' editor are known, because the combos need the editor's lookup tables and the icons need the
	''' application's resource files.
	''' </summary>
	Public Sub InitControl()
		Dim theImages As NORNERIO.Standard.RessourcenFiles.clsRessourcen

		If _App Is Nothing Then Exit Sub
		If _RefEditor Is Nothing Then Exit Sub


		theImages = _App.NetObjects.RessourcenFiles

		Me.cmdCancel.Image = theImages.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.decline)
		Me.cmdCommit.Image = theImages.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.bullet_go)
		Me.cmdSave.Image = theImages.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.filesave)

		theImages = Nothing

		' Read-only fields keep black text, so loaded names stay readable when RefreshData or
		' RefreshButtons lock them.
		txtArtDeutsch.TextReadOnlyColor = System.Drawing.Color.Black
		txtArtWissenschaftlich.TextReadOnlyColor = System.Drawing.Color.Black
		txtAutor.TextReadOnlyColor = System.Drawing.Color.Black
		txtArtKuerzel.TextReadOnlyColor = System.Drawing.Color.Black
		txtPfad.TextReadOnlyColor = System.Drawing.Color.Black
		txtArtSubgenus.TextReadOnlyColor = System.Drawing.Color.Black


		' FillCombos reads the editor's lookup tables and user rights, so it can only run here,
		' after both guards above have passed.
		FillCombos()
		ContextMenu_Init()
	End Sub

	''' <summary>
	''' Items are cleared first, so repeated InitControl calls rebuild the menus rather than
	''' duplicate their entries. Menu_Clicked reads each item's Tag as a number, so every item must
	''' carry one of the tag constants.
	''' </summary>
	Private Sub ContextMenu_Init()
		Dim myControls As New clsControls

		With _ContextMenu_Send
			.Items.Clear()

			.DropShadowEnabled = True

			.LayoutStyle = ToolStripLayoutStyle.Table

			.ShowImageMargin = True
			.ShowItemToolTips = True
		End With

		myControls.AddToolStripMenuItem(_ContextMenu_Send, cCMenu_SendAll.ToString, "Alle Daten zur Art veröffentlichen", cCMenu_SendAll, Nothing, "Alle Daten zur Art veröffentlichen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
		myControls.AddToolStripMenuItem(_ContextMenu_Send, cCMenu_SendArt.ToString, "Nur die Daten zur Art veröffentlichen", cCMenu_SendArt, Nothing, "Nur die Daten zur Art veröffentlichen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
		myControls.AddToolStripMenuItem(_ContextMenu_Send, cCMenu_SendArt.ToString, "Nur die Beschreibungen zur Art veröffentlichen", cCMenu_SendMemo, Nothing, "Nur die Beschreibungsdaten und Synonyme zur Art veröffentlichen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
		myControls.AddToolStripMenuItem(_ContextMenu_Send, cCMenu_SendDetails.ToString, "Nur die Details zur Art veröffentlichen", cCMenu_SendDetails, Nothing, "Nur die Details zur Art veröffentlichen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

		With _ContextMenu_Cancel
			.Items.Clear()

			.DropShadowEnabled = True

			.LayoutStyle = ToolStripLayoutStyle.Table

			.ShowImageMargin = True
			.ShowItemToolTips = True
		End With

		myControls.AddToolStripMenuItem(_ContextMenu_Cancel, cCMenu_CancelAll.ToString, "Alle Daten zur Art zurücksetzen", cCMenu_CancelAll, Nothing, "Alle Daten zur Art zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
		myControls.AddToolStripMenuItem(_ContextMenu_Cancel, cCMenu_CancelArt.ToString, "Nur die Daten zur Art zurücksetzen", cCMenu_CancelArt, Nothing, "Nur die Daten zur Art zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
		myControls.AddToolStripMenuItem(_ContextMenu_Cancel, cCMenu_CancelArt.ToString, "Nur die Beschreibungen zur Art zurücksetzen", cCMenu_CancelMemo, Nothing, "Nur die Beschreibungsdaten und Synonyme zur Art zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
		myControls.AddToolStripMenuItem(_ContextMenu_Cancel, cCMenu_CancelDetails.ToString, "Nur die Details zur Art zurücksetzen", cCMenu_CancelDetails, Nothing, "Nur die Details zur Art zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
	End Sub

	''' <summary>
	''' Writes the current node's pending edits before replacing it, so edits are not lost when
	''' switching nodes. The result of Store is not checked and the function always returns True.
	''' The view keeps showing the old node until RefreshData runs.
	''' </summary>
	Public Function SetNewArtNode(ByVal NewArtNode As clsArtNodeData) As Boolean
		Store()

		_ArtNode = NewArtNode
		Return True
	End Function

	''' <summary>
	''' Sets up the three lookup drop-downs. Each shows one text column, while its ID column becomes
	''' the value that the ID_ properties parse back. The taxon-status list is requested with the
	''' synonym flag set only when the user holds the extended edit right.
	''' </summary>
	Private Sub FillCombos()
		Dim VisibleColumns As New List(Of String)
		Dim doShowSynonyme As Boolean = False

		VisibleColumns.Clear()
		VisibleColumns.Add("Secundum")

		With txtSecundum
			.Type = FilterTextBox.eType.DropDown
			.OwnerForm = Me.ParentForm

			.AddDataTable(ReferenzEditor.Arten_GetSecundumData(), "Secundum", "ID_Secundum", VisibleColumns)

			.IsShowAllIfOnlyOneLeft = True

			.Refresh()
		End With

		VisibleColumns.Clear()
		VisibleColumns.Add("Artentyp")
		With txtArtenTyp
			.Type = FilterTextBox.eType.DropDown
			.OwnerForm = Me.ParentForm

			.AddDataTable(ReferenzEditor.Arten_GetArtenTypData(), "Artentyp", "ID_Artentyp", VisibleColumns)
			' Type and status lists are ordered by their ID_Sort column rather than by their text.
			.SortedColumn = "ID_Sort"
			.IsShowAllIfOnlyOneLeft = True

			.Refresh()
		End With

		If ReferenzEditor IsNot Nothing Then
			If ReferenzEditor.User_AllowEditArtenExtended = True Then
				doShowSynonyme = True
			End If
		End If
		VisibleColumns.Clear()
		VisibleColumns.Add("TaxaStatus")
		With txtTaxaStatus
			.Type = FilterTextBox.eType.DropDown
			.OwnerForm = Me.ParentForm

			.AddDataTable(ReferenzEditor.Arten_GetTaxaStatusData(doShowSynonyme), "TaxaStatus", "ID_TaxaStatus", VisibleColumns)
			.SortedColumn = "ID_Sort"
			.IsShowAllIfOnlyOneLeft = True

			.Refresh()
		End With
	End Sub

	''' <summary>
	''' Returns True when a node was displayed, and False when there is no editor, no node, or the
	''' editor cannot select the species. Any exception is rethrown wrapped in one with a German
	''' message, and the property grid is refreshed in every case.
	''' </summary>
	Public Function RefreshData() As Boolean
		Dim myIndex As Integer = 0
		Dim newImage As System.Drawing.Image = Nothing
		Dim myValue As String = ""
		Dim myDataTable As DataTable
		Dim mySync As String
		Dim aPropGrid As NORNERIO.Standard.PropertyGridEx.PropertyGridEx


		Try
			If ReferenzEditor Is Nothing Then
				ClearData()
				Return False
			End If

			If ArtNode Is Nothing Then
				ClearData()
				Return False
			End If

			' The path is set before ClearData. ClearData leaves txtPfad untouched, so the path
			' survives the clearing below.
			txtPfad.Value = Application.NetObjects.Functions.GetArtNodePathText(Application, ArtNode.SystemCode, ArtNode.ID_Art)

			ClearData()
			' An ID_Art of 0 is a non-species node, handled in three cases. A group (ID_Gruppe
			' set) shows its German and scientific names in relabelled, locked fields. Otherwise a
			' category (ID_Kategorie above 0) shows its name. Otherwise every field is hidden.
			' Each case returns True early, without loading the property grid or updating the
			' buttons.
			If ArtNode.ID_Art = 0 Then
				If ArtNode.ID_Gruppe <> 0 Then
					txtArtSubgenus.Label = "Artengruppe Deutsch"
					txtArtWissenschaftlich.Label = "Artengruppe Wissensch."

					txtArtWissenschaftlich.Visible = True
					txtArtSubgenus.Visible = True

					txtAutor.Visible = False
					txtArtDeutsch.Visible = False
					txtArtKuerzel.Visible = False
					txtArtenTyp.Visible = False
					txtSecundum.Visible = False
					txtTaxaStatus.Visible = False

					txtArtSubgenus.Value = ArtNode.Art_Deutsch
					txtArtWissenschaftlich.Value = ArtNode.Art_Wissenschaftlich


					txtAutor.IsReadOnly = True

					txtArtWissenschaftlich.IsReadOnly = True
					txtArtWissenschaftlich.IsButtonVisible = False

					txtArtSubgenus.IsReadOnly = True
					txtArtSubgenus.IsButtonVisible = False

					PropertyGrid.Visible = True
					Return True
				End If
				If ArtNode.ID_Kategorie > 0 Then
					txtArtWissenschaftlich.Label = "Kategorie"


					txtArtWissenschaftlich.Visible = True

					txtAutor.Visible = False
					txtArtDeutsch.Visible = False
					txtArtSubgenus.Visible = False
					txtArtKuerzel.Visible = False
					txtArtenTyp.Visible = False
					txtSecundum.Visible = False
					txtTaxaStatus.Visible = False

					' The category's name comes from the node's Art_Deutsch and is shown in the
					' relabelled scientific-name field.
					txtArtWissenschaftlich.Value = ArtNode.Art_Deutsch

					txtArtWissenschaftlich.IsReadOnly = True
					txtArtWissenschaftlich.IsButtonVisible = False

					txtArtSubgenus.IsReadOnly = True
					txtArtSubgenus.IsButtonVisible = False

					PropertyGrid.Visible = True

					Return True
				End If


				txtArtWissenschaftlich.Visible = False

				txtAutor.Visible = False
				txtArtDeutsch.Visible = False
				txtArtSubgenus.Visible = False
				txtArtKuerzel.Visible = False
				txtArtenTyp.Visible = False
				txtSecundum.Visible = False
				txtTaxaStatus.Visible = False

				PropertyGrid.Visible = True
				Return True
			End If

			' From here on the node is a species. The labels, read-only flags and visibility that
			' a group or category case set for an earlier node are restored.
			txtArtWissenschaftlich.Label = "Art Wissenschaftlich"
			txtArtWissenschaftlich.IsReadOnly = False

			txtArtWissenschaftlich.Visible = True

			txtArtSubgenus.Label = "Art mit Untergattung"
			txtArtSubgenus.IsReadOnly = False
			txtArtSubgenus.Visible = True
			txtArtDeutsch.Visible = True
			txtArtKuerzel.Visible = True
			txtArtenTyp.Visible = True
			txtSecundum.Visible = True
			txtTaxaStatus.Visible = True

			txtAutor.Visible = True

			If ArtNode.ID_Art = 0 Then Return False

			' Selects the species row in the editor. All Arten_GetValue calls below read from that
			' row, so a failed selection leaves the form cleared.
			If ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) = False Then
				ClearData()
				PropertyGrid.Visible = True

				Return False
			End If

			txtArtWissenschaftlich.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Wissenschaftlich", eBundeslaender.Deutschland))
			txtArtDeutsch.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Deutsch", eBundeslaender.Deutschland))
			txtAutor.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Autor", eBundeslaender.Deutschland))
			txtArtKuerzel.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Kuerzel", eBundeslaender.Deutschland))
			txtArtenTyp.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_ArtenTyp", eBundeslaender.Deutschland))
			' An unset type is shown as 140, matching the fallback in ID_ArtenTyp.
			If txtArtenTyp.Value = "0" Then txtArtenTyp.Value = "140"
			txtSecundum.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_Secundum", eBundeslaender.Deutschland))
			txtTaxaStatus.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_TaxaStatus", eBundeslaender.Deutschland))
			txtArtSubgenus.Value = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Subgenus", eBundeslaender.Deutschland))


			' The header icon reflects Flag_Sync. A value of 0, nein or False shows the delete
			' bullet. Any other value leaves newImage as Nothing, which clears an icon left over
			' from a previous node.
			If ArtNode IsNot Nothing Then
				If ArtNode.ID_Art <> 0 Then
					mySync = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Flag_Sync", eBundeslaender.Deutschland))
					If mySync <> "0" AndAlso mySync <> "nein" AndAlso mySync <> "False" Then
					Else
						newImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.bullet_delete)
					End If
				End If
			End If

			Header.Values.Image = newImage

			' The grid rows are rebuilt from scratch on each refresh.
			PropertyGrid.Items.Clear()
			If ReferenzEditor Is Nothing Then Return False
			If ArtNode Is Nothing Then Return False

			If ArtNode.ID_Art = 0 Then Return False

			If ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) = False Then Return False

			aPropGrid = Me.PropertyGrid
			aPropGrid.Font = _App.Optionen.ViewSettings.ListFont

			myIndex = aPropGrid.Items.Add("ID_Art", _ArtNode.ID_Art, True, "ID-Werte", "ID_Art der Art", True)

			myValue = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_Parent", eBundeslaender.Deutschland))
			myIndex = aPropGrid.Items.Add("ID_Parent", myValue, True, "ID-Werte", "ID_Parent der Art", True)

			myValue = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_Version", eBundeslaender.Deutschland))
			myIndex = aPropGrid.Items.Add("ID_Version", myValue, True, "ID-Werte", "ID_Version der Art", True)

			myValue = CStr(ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "SystemCode", eBundeslaender.Deutschland))
			myIndex = aPropGrid.Items.Add("System-Code", myValue, True, "ID-Werte", "System-Code der Art", True)

			myIndex = aPropGrid.Items.Add("ID_Kategorie", _ArtNode.ID_Kategorie, True, "Kategorie", "ID_Kategorie der Art", True)

			' Category and group names are looked up directly in tblKategorie and tblArtengruppen
			' by the node's IDs. NZ turns a missing lookup result into an empty string.
			myValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(ReferenzEditor.DataBase.Connection, "Kategorie", "tblKategorie", "ID_Kategorie=" & _ArtNode.ID_Kategorie, 0, Nothing, True), ""))

			myIndex = aPropGrid.Items.Add("Kategorie", myValue, True, "Kategorie", "Kategorie der Art", True)

			myIndex = aPropGrid.Items.Add("ID_Gruppe", _ArtNode.ID_Gruppe, True, "Artengruppe", "ID_Gruppe der Art", True)

			myValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(ReferenzEditor.DataBase.Connection, "Gruppe_wiss", "tblArtengruppen", "ID_Gruppe=" & _ArtNode.ID_Gruppe, 0, Nothing, True), ""))
			myIndex = aPropGrid.Items.Add("Gruppe", myValue, True, "Artengruppe", "Gruppe der Art", True)

			' Adds one grid row per ID-mapping row, named by its SubSystem value. A Nothing table
			' adds no rows.
			myDataTable = ReferenzEditor.Arten_GetIDMappingTable

			If myDataTable IsNot Nothing Then
				For Each aRow As DataRow In myDataTable.Rows
					myIndex = aPropGrid.Items.Add(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(aRow("SubSystem"), "")), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(aRow("ID_Art_SubSystem"), ""), True, "ID-Mapping", "Mapping Eintrag zu dieser Art", True)
				Next
			End If

			aPropGrid.MoveSplitterTo(120)

			aPropGrid.Visible = True

			' Buttons and read-only states are recomputed only on this full species path, after
			' the text boxes hold loaded values. RefreshButtons bases the name-field locks on
			' whether each field is empty, so it must run after loading.
			RefreshButtons()
			Return True
		Catch ex As Exception
			' The original exception is kept as InnerException, and the caller sees the German
			' message.
			Throw New Exception("Die Artdaten konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
		Finally
			PropertyGrid.Refresh()
		End Try
	End Function

	''' <summary>
	''' Empties the entry fields and the grid but leaves txtPfad, the labels and the visibility
	''' alone. The three drop-downs are set to 0, which their ID properties read back as 0, 140 and
	''' 0.
	''' </summary>
	Private Sub ClearData()
		txtArtWissenschaftlich.Value = ""
		txtArtDeutsch.Value = ""
		txtAutor.Value = ""
		txtArtKuerzel.Value = ""
		txtArtSubgenus.Value = ""
		txtArtenTyp.Value = 0
		txtSecundum.Value = 0
		txtTaxaStatus.Value = 0


		PropertyGrid.Items.Clear()
		PropertyGrid.Refresh()
	End Sub

	''' <summary>
	''' Decides editability once: the user needs the general edit right, and the editor must allow
	''' editing this node. The name fields then follow a stricter rule than the other fields.
	''' </summary>
	Private Sub RefreshButtons()
		Dim doEdit As Boolean = False


		If ReferenzEditor Is Nothing Then Exit Sub

		If ReferenzEditor.User_AllowEditArten = False Then
			doEdit = False
		Else
			If ArtNode IsNot Nothing Then
				doEdit = ReferenzEditor.Arten_CanEdit(ArtNode, False)
			End If
		End If

		' Name buttons are shown only when the field holds text, since the button opens a change
		' dialog for an existing name.
		txtArtWissenschaftlich.IsButtonVisible = (txtArtWissenschaftlich.Value.Trim <> "")
		txtArtDeutsch.IsButtonVisible = (txtArtDeutsch.Value.Trim <> "")
		txtArtSubgenus.IsButtonVisible = (txtArtSubgenus.Value.Trim <> "")

		' Even with edit rights, a filled name field stays locked, so it can only change through
		' its button dialog and the redaction check there. An empty name field can be typed into
		' directly. Example: an Art_Deutsch of "Kohlmeise" is locked, while an empty Art_Subgenus
		' is editable.
		If doEdit = True Then
			'The user has edit rights
			'But need to check if data exist
			txtArtWissenschaftlich.IsReadOnly = (txtArtWissenschaftlich.Value.Trim <> "")
			txtArtDeutsch.IsReadOnly = (txtArtDeutsch.Value.Trim <> "")
			txtArtSubgenus.IsReadOnly = (txtArtSubgenus.Value.Trim <> "")

			txtArtWissenschaftlich.IsButtonEnabled = True
			txtArtDeutsch.IsButtonEnabled = True
			txtArtSubgenus.IsButtonEnabled = True
		Else
			'User has no edit rights
			txtArtWissenschaftlich.IsReadOnly = True
			txtArtDeutsch.IsReadOnly = True
			txtArtSubgenus.IsReadOnly = True

			txtArtWissenschaftlich.IsButtonEnabled = False
			txtArtDeutsch.IsButtonEnabled = False
			txtArtSubgenus.IsButtonEnabled = False
		End If


		' The remaining fields simply follow the rights.
		txtAutor.IsReadOnly = Not doEdit
		txtArtKuerzel.IsReadOnly = Not doEdit
		txtArtenTyp.IsReadOnly = Not doEdit
		txtSecundum.IsReadOnly = Not doEdit
		txtTaxaStatus.IsReadOnly = Not doEdit

		If doEdit Then
			cmdCancel.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
			cmdCommit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
			cmdSave.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
		Else
			cmdCancel.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
			cmdCommit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
			cmdSave.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
		End If

		Header.Text = "Allgemeine Artdaten"

	End Sub

	''' <summary>
	''' Returns True both when data was written and when nothing needed writing: CancelSave set, a
	''' non-species node, no edit right, or no changes. Returns False for a missing node, both names
	''' empty, a declined synonym conversion or a failed write. Only a real write reloads the view
	''' and raises DataChanged.
	''' </summary>
	Public Function Store() As Boolean
        If CancelSave = True Then Return True
        If ArtNode Is Nothing Then Return False

        If ArtNode.ID_Art = 0 Then Return True

        ' Missing edit rights are not an error here, so switching away from a read-only node does
        ' not report a failure.
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return True

        ' The editor must point at this species before SetValue and HasChanges, which act on the
        ' selected row.
        If ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) = False Then Return False

        ' At least one name is required, because each empty name is filled from the other one
        ' below.
        If txtArtWissenschaftlich.Value.Trim = "" And txtArtDeutsch.Value.Trim = "" Then Return False
        '31.07.2024
        'Prüfen ob die Art als Synonym zu einer anderen, gültig Art eingesetzt wird
        'In dem Fall muss  darauf geachtet werden, dass die übergeordnete Art Details haben kann
        'Diese dürfen aber hier nicht sein
        'In diesem Fall einen entsprechenden Dialog anzeigen und die Details auf die übergeordnete Art verschieben
        Select Case ID_TaxaStatus
            ' Converting to status 2 needs confirmation only when details already exist. Answering
            ' No leaves the data unsaved and returns False. Arten_CheckDetails then runs on every
            ' status-2 save, receiving the species ID and its parent ID.
            Case 2
                'Synonym
                If ReferenzEditor.Arten_HasDetails = True Then
                    Select Case MessageBox.Show("Für diese Art sind bereits Arten-Details in der Datenbank vorhanden." & vbCrLf & vbCrLf & "Wird diese Art zu einem Synonym gewandelt, werden diese Arten-Details der übergeordneten, gültigen Art zugeschlagen." & vbCrLf & vbCrLf & "ACHTUNG! Diese Aktion kann nicht rückgängig gemacht werden!" & vbCrLf & vbCrLf & "Möchten Sie diese Art zu einem Synonym wandeln?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                        Case DialogResult.Yes
                            '                         OK, do nothing
                        Case Else
                            '                         yes no cancel
                            Return False
                    End Select

                End If
                'Diese Checks wurden schon im Tree vorgenommen
                ReferenzEditor.Arten_CheckDetails(ArtNode.ID_Art, ArtNode.ID_Parent)
            Case 0
                'do nothing
            Case Else
        End Select


        ' A missing name is copied from the other one, so both columns are always filled. Example:
        ' a scientific name of "Parus major" with an empty German name writes "Parus major" to
        ' both Art_Wissenschaftlich and Art_Deutsch.
        If txtArtWissenschaftlich.Value.Trim = "" Then
            ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Wissenschaftlich", txtArtDeutsch.Value, eBundeslaender.Deutschland)
            ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Deutsch", txtArtDeutsch.Value, eBundeslaender.Deutschland)
        Else
            If txtArtDeutsch.Value.Trim = "" Then
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Wissenschaftlich", txtArtWissenschaftlich.Value, eBundeslaender.Deutschland)
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Deutsch", txtArtWissenschaftlich.Value, eBundeslaender.Deutschland)
            Else
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Wissenschaftlich", txtArtWissenschaftlich.Value, eBundeslaender.Deutschland)
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Deutsch", txtArtDeutsch.Value, eBundeslaender.Deutschland)
            End If
        End If

        ' The remaining fields are written every time. The drop-downs go through the ID_
        ' properties, so their fallbacks (0, 140, 0) are what gets stored.
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Subgenus", txtArtSubgenus.Value, eBundeslaender.Deutschland)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Autor", txtAutor.Value, eBundeslaender.Deutschland)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Kuerzel", txtArtKuerzel.Value, eBundeslaender.Deutschland)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_ArtenTyp", ID_ArtenTyp.ToString, eBundeslaender.Deutschland)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_Secundum", ID_Secundum.ToString, eBundeslaender.Deutschland)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_TaxaStatus", ID_TaxaStatus.ToString, eBundeslaender.Deutschland)

        ' When the editor reports no changes, Store returns True without writing, reloading or
        ' raising DataChanged.
        If ReferenzEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtData) = False Then Return True

        ' Rights are checked again right before the write, and a failure at this point is reported
        ' as False.
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return False

        If ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtData, eBundeslaender.Deutschland) = False Then Return False

        ' Reloading after the write shows what the editor now holds, including the header sync
        ' icon.
        RefreshData()

        RaiseEvent DataChanged()
		Return True
	End Function

	''' <summary>
	''' Both menus open at the header's right edge, 5 pixels in and 24 down, converted to screen
	''' coordinates. BelowLeft makes them extend leftwards from that point.
	''' </summary>
	Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
		Dim myLocation As Point

		myLocation = New Point(Me.Header.Left + Me.Header.Width - 5, Me.Header.Top + 24)
		myLocation = Me.Header.PointToScreen(myLocation)

		_ContextMenu_Cancel.Show(myLocation, ToolStripDropDownDirection.BelowLeft)
	End Sub

	Private Sub cmdCommit_Click(sender As System.Object, e As System.EventArgs) Handles cmdCommit.Click
		Dim myLocation As Point

		myLocation = New Point(Me.Header.Left + Me.Header.Width - 5, Me.Header.Top + 24)
		myLocation = Me.Header.PointToScreen(myLocation)

		_ContextMenu_Send.Show(myLocation, ToolStripDropDownDirection.BelowLeft)
	End Sub

	''' <summary>
	''' Handles all items of both menus, and sTag lets code trigger an action by its tag text
	''' without a menu item. A non-numeric tag ends the call before anything happens. An unknown
	''' numeric tag still runs Store and then does nothing.
	''' </summary>
	Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs, Optional sTag As String = "")
		Dim myTag As Object = Nothing
		Dim aMenuItem As ToolStripMenuItem

		If sTag.Trim = "" Then
			aMenuItem = TryCast(sender, ToolStripMenuItem)
			If aMenuItem IsNot Nothing Then myTag = aMenuItem.Tag
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myTag) = False Then Exit Sub
		Else
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
			myTag = sTag
		End If

		' Pending window messages, such as the closing menu's repaint, are processed before the
		' blocking dialogs and sync calls that follow.
		System.Windows.Forms.Application.DoEvents()

		' Pending field edits are stored first so that publishing includes them. A discard then
		' resets them together with the other unpublished changes. A failed store stops publishing.
		If Store() = False AndAlso CInt(myTag) < cCMenu_CancelAll Then
			MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If

		' Each tag maps to three flags: the species row, the descriptions and synonyms in the memo
		' tables, and the detail tables. Example: tag 1003 calls CommitData(False, True, False).
		Select Case CInt(myTag)
			Case cCMenu_SendAll
				CommitData(True, True, True)
			Case cCMenu_SendArt
				CommitData(True, False, False)
			Case cCMenu_SendMemo
				CommitData(False, True, False)
			Case cCMenu_SendDetails
				CommitData(False, False, True)

			Case cCMenu_CancelAll
				CancelData(True, True, True)
			Case cCMenu_CancelArt
				CancelData(True, False, False)
			Case cCMenu_CancelMemo
				CancelData(False, True, False)
			Case cCMenu_CancelDetails
				CancelData(False, False, True)
			Case Else
				Exit Sub
		End Select
	End Sub

	''' <summary>
	''' Publishes the node's rows table by table after a Yes confirmation. For each table, the
	''' editor returns the IDs to sync for this ID_Art, and these are passed to Do_SendData in
	''' batches.
	''' </summary>
	Private Sub CommitData(ByVal ArtData As Boolean, ByVal ArtMemos As Boolean, ByVal DetailData As Boolean)
		Dim myIDList As New List(Of Integer)
		Dim myIDListTemp As List(Of Integer)
		Dim myTableList As New List(Of clsTables.eTables)

		Try
			If ArtNode Is Nothing Then Exit Sub
			If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub

			If MessageBox.Show("Möchten Sie Ihre Änderungen jetzt veröffentlichen?", "MultiBaseCS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

			' The wait cursor and BusyStart are undone in Finally, so an exception cannot leave
			' the application marked busy. CancelData uses the same busy key.
			Me.UseWaitCursor = True
			Me.Cursor = Cursors.WaitCursor
			_App.BusyStart("ReferenzCommitData")

			If ArtData = True Then
				myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues("tblArten", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
				' A batch is flushed once it holds 51 IDs (Count > 50) or at the last ID. Example:
				' 120 IDs go out as 51, 51 and 18. Because the last index always flushes, myIDList
				' is empty again before the next table, and an empty ID list sends nothing.
				For i As Integer = 0 To myIDListTemp.Count - 1
					myIDList.Add(myIDListTemp(i))
					If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
						ReferenzEditor.Do_SendData("tblArten", "ID_Art", myIDList, False)
						myIDList.Clear()
					End If
				Next
			End If

			If ArtMemos = True Then
				myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues("tblArtenMemos", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
				For i As Integer = 0 To myIDListTemp.Count - 1
					myIDList.Add(myIDListTemp(i))
					If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
						ReferenzEditor.Do_SendData("tblArtenMemos", "ID_Art", myIDList, False)
						myIDList.Clear()
					End If
				Next

				' Per-state memos are keyed by ID_ArtenMemoBundesland but are still selected by
				' ID_Art.
				myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", "ID_Art=" & ArtNode.ID_Art)
				For i As Integer = 0 To myIDListTemp.Count - 1
					myIDList.Add(myIDListTemp(i))
					If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
						ReferenzEditor.Do_SendData("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", myIDList, False)
						myIDList.Clear()
					End If
				Next
			End If

			' The five detail tables take their table name and key field from DataBase_Tables and
			' are processed in this fixed order.
			If DetailData = True Then
				myTableList.Add(clsTables.eTables.tblArtenRegion)
				myTableList.Add(clsTables.eTables.tblArtenPhaenogramm)
				myTableList.Add(clsTables.eTables.tblArtenDetails)
				myTableList.Add(clsTables.eTables.tblArtenImages)
				myTableList.Add(clsTables.eTables.tblArtenRLStand)

				For Each aTable As clsTables.eTables In myTableList
					myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.DataBase_Tables.Table(aTable).TableName, ReferenzEditor.DataBase_Tables.Table(aTable).KeyFieldName, "ID_Art=" & ArtNode.ID_Art)
					For i As Integer = 0 To myIDListTemp.Count - 1
						myIDList.Add(myIDListTemp(i))
						If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
							ReferenzEditor.Do_SendData(ReferenzEditor.DataBase_Tables.Table(aTable).TableName, ReferenzEditor.DataBase_Tables.Table(aTable).KeyFieldName, myIDList, False)
							myIDList.Clear()
						End If
					Next
				Next
			End If

			' This control reloads before ReloadData is raised, so the host's handlers run after
			' this view is up to date.
			RefreshData()
			RaiseEvent ReloadData()

		Catch ex As Exception
			Me.UseWaitCursor = False
			Me.Cursor = Cursors.Default

			Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)
		Finally
			Me.UseWaitCursor = False
			Me.Cursor = Cursors.Default
			_App.BusyEnd("ReferenzCommitData")
		End Try
	End Sub

	''' <summary>
	''' Works like CommitData but asks for a discard confirmation and calls Do_UpdateData instead of
	''' Do_SendData. It uses the same tables, the same order, the same 51-ID batching and the same
	''' busy key.
	''' </summary>
	Private Sub CancelData(ByVal ArtData As Boolean, ByVal ArtMemos As Boolean, ByVal DetailData As Boolean)
		Dim myIDList As New List(Of Integer)
		Dim myIDListTemp As List(Of Integer)
		Dim myTableList As New List(Of clsTables.eTables)

		Try
			If ArtNode Is Nothing Then Exit Sub
			If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub

			If MessageBox.Show("Möchten Sie Ihre Änderungen wirklich verwerfen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

			Me.UseWaitCursor = True
			Me.Cursor = Cursors.WaitCursor
			_App.BusyStart("ReferenzCommitData")

			If ArtData = True Then
				myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues("tblArten", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
				For i As Integer = 0 To myIDListTemp.Count - 1
					myIDList.Add(myIDListTemp(i))
					If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
						ReferenzEditor.Do_UpdateData("tblArten", "ID_Art", myIDList, False)
						myIDList.Clear()
					End If
				Next
			End If

			If ArtMemos = True Then
				myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues("tblArtenMemos", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
				For i As Integer = 0 To myIDListTemp.Count - 1
					myIDList.Add(myIDListTemp(i))
					If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
						ReferenzEditor.Do_UpdateData("tblArtenMemos", "ID_Art", myIDList, False)
						myIDList.Clear()
					End If
				Next

				myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", "ID_Art=" & ArtNode.ID_Art)
				For i As Integer = 0 To myIDListTemp.Count - 1
					myIDList.Add(myIDListTemp(i))
					If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
						ReferenzEditor.Do_UpdateData("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", myIDList, False)
						myIDList.Clear()
					End If
				Next
			End If

			If DetailData = True Then
				myTableList.Add(clsTables.eTables.tblArtenRegion)
				myTableList.Add(clsTables.eTables.tblArtenPhaenogramm)
				myTableList.Add(clsTables.eTables.tblArtenDetails)
				myTableList.Add(clsTables.eTables.tblArtenImages)
				myTableList.Add(clsTables.eTables.tblArtenRLStand)

				For Each aTable As clsTables.eTables In myTableList
					myIDListTemp = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.DataBase_Tables.Table(aTable).TableName, ReferenzEditor.DataBase_Tables.Table(aTable).KeyFieldName, "ID_Art=" & ArtNode.ID_Art)
					For i As Integer = 0 To myIDListTemp.Count - 1
						myIDList.Add(myIDListTemp(i))
						If myIDList.Count > 50 Or i = myIDListTemp.Count - 1 Then
							ReferenzEditor.Do_UpdateData(ReferenzEditor.DataBase_Tables.Table(aTable).TableName, ReferenzEditor.DataBase_Tables.Table(aTable).KeyFieldName, myIDList, False)
							myIDList.Clear()
						End If
					Next
				Next
			End If

			RefreshData()
			RaiseEvent ReloadData()
		Catch ex As Exception
			Me.UseWaitCursor = False
			Me.Cursor = Cursors.Default

			Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)
		Finally
			Me.UseWaitCursor = False
			Me.Cursor = Cursors.Default
			_App.BusyEnd("ReferenzCommitData")
		End Try
	End Sub

	''' <summary>
	''' Saves without going through a menu. On success the view is reloaded, which also covers the
	''' cases where Store returned True without reloading.
	''' </summary>
	Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
		If Store() = False Then
			MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		Else
			RefreshData()
		End If
	End Sub

	''' <summary>
	''' Checks a switch to status 2 as soon as the drop-down changes. A node without a parent cannot
	''' become a synonym. Neither can a node that has child species which are not flagged as deleted
	''' and not listed in tblDeletedArten. In both cases the drop-down is reset to the ID_TaxaStatus
	''' value the editor holds.
	''' </summary>
	Private Sub txtTaxaStatus_ValueChanged(Sender As Object) Handles txtTaxaStatus.ValueChanged
		'Synonym
		Select Case ID_TaxaStatus
			Case 2
				If ArtNode.ID_Parent = 0 Then
					MessageBox.Show("Der Taxon-Status »Synonym« kann nicht verwendet werden, da der Artknoten nicht unterhalb eines anderen Artknotens angeordnet ist.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					txtTaxaStatus.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_TaxaStatus", eBundeslaender.Deutschland)
					Exit Sub
				End If

				If _App.NetObjects.Access.DCount(_RefEditor.DataBase.Connection, "*", "tblArten", "ID_Parent=" & ArtNode.ID_Art & " AND Flag_Deleted=0" & " AND ID_Art NOT IN (SELECT ID_Art_Old FROM tblDeletedArten)", 0, _RefEditor.DataBase.Transaction, False) > 0 Then
					MessageBox.Show("Der Taxon-Status »Synonym« kann nicht verwendet werden, da der Artknoten untergeordnete Elemente enthält.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					txtTaxaStatus.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "ID_TaxaStatus", eBundeslaender.Deutschland)
					Exit Sub
				End If


			Case 0
				'ok do nothing
			Case Else
		End Select
	End Sub

	''' <summary>
	''' Changes the German name through a dialog. An accepted text goes only into the text box, and
	''' Store writes it later. Cancelling, or a refused change, just applies RefreshButtons again.
	''' </summary>
	Private Sub txtArtDeutsch_ButtonClick(Sender As Object) Handles txtArtDeutsch.ButtonClick
		Dim myText As String = ""
		Dim myOldText As String = ""
		Dim myDialog As New NORNERIO.Standard.Components.Forms.frmInputExt

		With myDialog
			.IsShowHeader = True
			.IsShowCaption = True

			.Text = _App.Version.AppTitle
			.HeaderText = "Art Deutsch ändern"
			.Caption = "Bitte ändern Sie den Wert für die Artbezeichnung nur bei redaktionellen Anpassungen." & vbCrLf & "Legen Sie ansonsten ein neues Taxon an und stellen Sie ggf. eines der Taxa als Synonym ein."

			.Value = txtArtDeutsch.Value.Trim

			.IsMultiLine = False
			.Width = 550
			.Height = 190
		End With

		myOldText = txtArtDeutsch.Value.Trim
		If myDialog.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
			RefreshButtons()
		Else
			myText = myDialog.Value.Trim
			If myOldText.Trim = "" Then myOldText = myText.Trim

			' The comparison ignores case. A change count above 2 is treated as more than an
			' editorial correction and needs the extended edit right. An empty old name is
			' replaced by the new text first, so entering a first name always passes.
			If NORNERIO.Standard.Components.clsGlobalFunctions.NumTextChanges(myOldText.ToUpper, myText.ToUpper) > 2 Then
				If ReferenzEditor.User_AllowEditArtenExtended = False Then
					Application.ShowMsgBox_Info("Sie können an der Artbezeichnung nur redaktionelle Anpassungen vornehmen." & vbCrLf & "Legen Sie bei Bedarf ein neues Taxon an und stellen Sie eines der Taxa als Synonym ein.")
					RefreshButtons()
					Exit Sub
				End If
			End If

			txtArtDeutsch.Value = myText
			RefreshButtons()
		End If

	End Sub

	''' <summary>
	''' Applies the same dialog and redaction limit as the German name, here to the scientific name.
	''' </summary>
	Private Sub txtArtWissenschaftlich_ButtonClick(Sender As Object) Handles txtArtWissenschaftlich.ButtonClick
		Dim myText As String = ""
		Dim myOldText As String = ""
		Dim myDialog As New NORNERIO.Standard.Components.Forms.frmInputExt

		With myDialog
			.IsShowHeader = True
			.IsShowCaption = True

			.Text = _App.Version.AppTitle
			.HeaderText = "Art Wissenschaftlich ändern"
			.Caption = "Bitte ändern Sie den Wert für die Artbezeichnung nur bei redaktionellen Anpassungen." & vbCrLf & "Legen Sie ansonsten ein neues Taxon an und stellen Sie ggf. eines der Taxa als Synonym ein."

			.Value = txtArtWissenschaftlich.Value.Trim

			.IsMultiLine = False
			.Width = 550
			.Height = 190
		End With

		myOldText = txtArtWissenschaftlich.Value.Trim
		If myDialog.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
			RefreshButtons()
		Else
			myText = myDialog.Value.Trim

			If myOldText.Trim = "" Then myOldText = myText.Trim

			If NORNERIO.Standard.Components.clsGlobalFunctions.NumTextChanges(myOldText.ToUpper, myText.ToUpper) > 2 Then
				If ReferenzEditor.User_AllowEditArtenExtended = False Then
					Application.ShowMsgBox_Info("Sie können an der Artbezeichnung nur redaktionelle Anpassungen vornehmen." & vbCrLf & "Legen Sie bei Bedarf ein neues Taxon an und stellen Sie eines der Taxa als Synonym ein.")
					RefreshButtons()
					Exit Sub
				End If
			End If

			txtArtWissenschaftlich.Value = myText

			RefreshButtons()
		End If
	End Sub

	''' <summary>
	''' Applies the same dialog and redaction limit to the name with subgenus, with one more
	''' exemption for the comparison baseline.
	''' </summary>
	Private Sub txtArtSubgenus_ButtonClick(Sender As Object) Handles txtArtSubgenus.ButtonClick
		Dim myText As String = ""
		Dim myOldText As String = ""
		Dim myDialog As New NORNERIO.Standard.Components.Forms.frmInputExt

		With myDialog
			.IsShowHeader = True
			.IsShowCaption = True

			.Text = _App.Version.AppTitle
			.HeaderText = "Art mit Untergattung ändern"
			.Caption = "Bitte ändern Sie den Wert für die Artbezeichnung nur bei redaktionellen Anpassungen." & vbCrLf & "Legen Sie ansonsten ein neues Taxon an und stellen Sie ggf. eines der Taxa als Synonym ein."

			.Value = txtArtSubgenus.Value.Trim

			.IsMultiLine = False
			.Width = 550
			.Height = 190
		End With

		myOldText = txtArtSubgenus.Value.Trim
		If myDialog.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
			RefreshButtons()
		Else
			myText = myDialog.Value.Trim
			' Besides an empty field, a subgenus name that still equals the scientific name
			' (ignoring case) is treated as unset. In that case the first real subgenus text
			' passes the change limit.
			If myOldText.Trim = "" Then
				myOldText = myText.Trim
			ElseIf (txtArtWissenschaftlich.Value.Trim.ToLower = myOldText.Trim.ToLower) Then
				myOldText = myText.Trim
			End If

			If NORNERIO.Standard.Components.clsGlobalFunctions.NumTextChanges(myOldText.ToUpper, myText.ToUpper) > 2 Then
				If ReferenzEditor.User_AllowEditArtenExtended = False Then
					Application.ShowMsgBox_Info("Sie können an der Artbezeichnung nur redaktionelle Anpassungen vornehmen." & vbCrLf & "Legen Sie bei Bedarf ein neues Taxon an und stellen Sie eines der Taxa als Synonym ein.")
					RefreshButtons()
					Exit Sub
				End If
			End If

			txtArtSubgenus.Value = myText
			RefreshButtons()
		End If

	End Sub
End Class
