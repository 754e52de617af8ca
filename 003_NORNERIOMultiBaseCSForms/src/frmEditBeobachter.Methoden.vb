' Implements the editing dialog for one observer record, either new or already stored, and keeps a
' clsBeobachter object as the single working copy that every method here reads and changes. The
' Shown handler loads or creates that object, resets and fills the controls and arranges the
' layout. The member, group and licence helpers change the object's in-memory collections and then
' rebuild their lists or grid from it. Store first copies the controls into the object through
' WriteDataToBeobachter and then persists it, so changes to the collections and to the fields are
' saved together. Almost every editing action first checks CanEdit and silently does nothing when
' it fails.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms
Imports System.Windows.Forms


Partial Public Class frmEditBeobachter
	Inherits KryptonForm

#Region "Eigenschaften"
#End Region

#Region "Methoden"

	''' <summary>
	''' Runs once the form is visible, so the wait cursor and DoEvents let the user see the form
	''' while the record loads.
	''' </summary>
	Private Sub frmEditBeobachter_Shown(sender As Object, e As EventArgs) Handles Me.Shown

		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor
		System.Windows.Forms.Application.DoEvents()

		' An ID of 0 creates a new, unsaved record; any other ID loads that existing record.
		_Beobachter = New clsBeobachter(_App, _ID_Beobachter)
		If _ID_Beobachter = 0 Then
			_Beobachter.ID_Personentyp = New_Personentyp
			_Beobachter.Beobachter = New_Beobachter
			' A name given as "Last, First" is split on commas: "A, B" gives Nachname "A" and
			' Vorname "B"; any further parts after the second are ignored, and a name without a
			' comma leaves both fields unchanged.
			If New_Beobachter.Contains(",") Then
				Dim List() As String = New_Beobachter.Split(","c)
				If List.Length > 1 Then
					_Beobachter.Vorname = List(1).Trim
				End If
				If List.Length > 0 Then
					_Beobachter.Nachname = List(0).Trim
				End If
			End If
		End If

		' Resets every control to its blank default before the headings and the RefreshData and
		' RefreshButtons calls run.
		Call ClearData()

		If _ID_Beobachter = 0 Then
			' The heading is the same in both branches; only the GUID box differs, showing "Neuer
			' Eintrag" while the new object has no GUID yet, or the GUID it already holds.
			If clsGlobalFunctions.GUID_Empty(_Beobachter.GUID_Beobachter) Then
				Header.Values.Heading = "Beobachter hinzufügen"
				chkIsVisible.Checked = True
				txtGUIDBeobachter.Value = "Neuer Eintrag"
				txtSynchronisation.Value = "0"
			Else
				Header.Values.Heading = "Beobachter hinzufügen"
				chkIsVisible.Checked = True
				txtGUIDBeobachter.Value = _Beobachter.GUID_Beobachter
				txtSynchronisation.Value = "0"
			End If
		Else
			Header.Values.Heading = "Beobachter bearbeiten"
			txtGUIDBeobachter.Value = _Beobachter.GUID_Beobachter
		End If

		Call RefreshData()
		Call RefreshButtons()

		' The stored value is the width of the right pane, so it is subtracted from the splitter
		' width: with a width of 900 and the default of 250, the distance becomes 650.
		SplitterMain.SplitterDistance = SplitterMain.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterMain", 250)

		' Starts as Cancel and becomes OK only after a successful Store, so the caller can tell
		' whether anything was saved.
		_DialogResult = DialogResult.Cancel

		txtBeobachter.Focus()
		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default
		System.Windows.Forms.Application.DoEvents()


	End Sub

	''' <summary>
	''' Rebuilds the BatBase member list from the mapping collection; any person type other than the
	''' one in the Select Case leaves the list untouched.
	''' </summary>
	Private Sub FillGridMitglieder_BatBase()

		Select Case ID_Personentyp
			Case clsEnums.ePersonentyp.BatBase_Beringer
			Case Else : Exit Sub
		End Select

		With lstBatBaseMitglieder
			.Items.Clear()
			For Each GUID As String In _Beobachter.Mapping.Keys
				' Mappings marked as deleted stay in the collection until they are saved, so they
				' are skipped here rather than shown.
				If _Beobachter.MappingIsDeleted(GUID) Then Continue For

				Dim LI As New KryptonListItem
				With LI
					' The member whose GUID matches the object's GUID_Ansprechberinger gets a
					' suffix, so the contact is visible in the list.
					If clsGlobalFunctions.GUID_Equal(_Beobachter.GUID_Ansprechberinger, _Beobachter.Mapping(GUID).GUID_Beobachter) Then
						.ShortText = _Beobachter.Mapping(GUID).Beobachter & " (Ansprechberinger)"
					Else
						.ShortText = _Beobachter.Mapping(GUID).Beobachter
					End If
					' The mapping key is kept in Tag so that removal and contact selection can
					' find the entry again.
					.Tag = GUID
				End With
				.Items.Add(LI)

			Next
			.Sorted = True
		End With

	End Sub

	''' <summary>
	''' Fills lstGruppe from the same mapping collection, with "(Ansprechpartner)" as the contact
	''' suffix; it proceeds only for the person types listed in the Select Case.
	''' </summary>
	Private Sub FillGridMitglieder_BirdBase()

		Select Case ID_Personentyp
			Case clsEnums.ePersonentyp.BatBase_Beringer,
				 clsEnums.ePersonentyp.BatBase_Beringer
			Case Else : Exit Sub
		End Select

		With lstGruppe
			.Items.Clear()
			For Each GUID As String In _Beobachter.Mapping.Keys
				If _Beobachter.MappingIsDeleted(GUID) Then Continue For

				Dim LI As New KryptonListItem
				With LI
					If clsGlobalFunctions.GUID_Equal(_Beobachter.GUID_Ansprechberinger, _Beobachter.Mapping(GUID).GUID_Beobachter) Then
						.ShortText = _Beobachter.Mapping(GUID).Beobachter & " (Ansprechpartner)"
					Else
						.ShortText = _Beobachter.Mapping(GUID).Beobachter
					End If
					.Tag = GUID
				End With
				.Items.Add(LI)

			Next
			.Sorted = True
		End With

	End Sub

	''' <summary>
	''' Rebinds the licence grid to the object's LizenzenTable after each change to the licences,
	''' taking row colouring and grid lines from the application options.
	''' </summary>
	Private Sub FillGridLizenzen()
		With GridGroupingControlLizenzen
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.IsReadOnly = True

			' BeginUpdate and EndUpdate(True) bracket the rebinding so the grid redraws once and
			' not on every change.
			.BeginUpdate()
			.SetDataSource(_Beobachter.LizenzenTable, False, True)
		End With
		GridGroupingControlLizenzen.EndUpdate(True)
		GridGroupingControlLizenzen.Refresh()
	End Sub

	''' <summary>
	''' Lists the groups for a ringer group in lstGruppe, showing each entry's parent name and
	''' keeping its key in Tag; deleted entries are skipped.
	''' </summary>
	Private Sub FillGridGruppen_BirdBase()

		Select Case ID_Personentyp
			Case clsEnums.ePersonentyp.BirdBase_BeringerGruppe
			Case Else : Exit Sub
		End Select

		With lstGruppe
			.Items.Clear()
			For Each GUID As String In _Beobachter.Gruppen.Keys
				If _Beobachter.GruppenIsDeleted(GUID) Then Continue For

				Dim LI As New KryptonListItem
				With LI
					.ShortText = _Beobachter.Gruppen(GUID).ParentBeobachter
					.Tag = GUID
				End With
				.Items.Add(LI)

			Next
			.Sorted = True
		End With

	End Sub

	''' <summary>
	''' Puts every input back to its empty or zero default; the numeric lookup fields get "0"
	''' instead of an empty string.
	''' </summary>
	Private Sub ClearData()

		chkIsVisible.Checked = True
		txtBeobachter.Value = ""
		txtVorname.Value = ""
		txtNachname.Value = ""
		txtOrt.Value = ""
		txtPLZ.Value = ""
		txtStrasse.Value = ""
		txtRegion.Value = ""
		txtTelefon.Value = ""
		txtFax.Value = ""
		txteMail.Value = ""
		txtMobiltelefon.Value = ""
		txtPersonentyp.Value = "0"
		txtSprache.Value = "0"
		txtBemerkung.Value = ""
		txtInstitution.Value = ""
		txtGeburtsdatum.Value = ""
		txtRegion.Value = ""
		txtAnrede.Value = ""
		txtCodeBeringer.Value = ""
		txtZentrale.Value = ""
		txtBeringerStatus.Value = "0"
		txtAktivitaet.Value = "0"
		txtMitteilung.Value = "0"
		txtAdressierung.Value = "0"
		txtVerweis.Value = ""
		txtAnsprechberinger.Value = ""
		txtArten.Value = ""
		txtSoftware.Value = ""
		txtAdresseAlternativ.Value = ""


		txtBeringergemeinschaft_OLD.Value = ""
		txtAnsprechberinger_OLD.Value = ""

		txtBeringungen.Value = ""
		txtWiederfunde.Value = ""

		chkeMailOnlineAuskunft.Checked = False
		chkOnlineAuskunft.Checked = False
		txtSynchronisation.Value = "0"

	End Sub

	''' <summary>
	''' Only closes the form; _DialogResult, which Shown set to Cancel, is left as it was.
	''' </summary>
	Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
		DialogResult = DialogResult.Cancel
		Call Me.Close()
	End Sub

	''' <summary>
	''' Copies the control values into the observer object and exits without any change when CanEdit
	''' fails.
	''' </summary>
	Private Sub WriteDataToBeobachter()
		With _Beobachter
			Dim MsgError As String = ""
			If Not .CanEdit(MsgError, False) Then Exit Sub

			.Bemerkung = txtBemerkung.Value.Trim
			.Beobachter = txtBeobachter.Value.Trim
			.eMail = txteMail.Value.Trim
			.Mobiltelefon = txtMobiltelefon.Value.Trim
			.Fax = txtFax.Value.Trim
			.Nachname = txtNachname.Value.Trim
			.Ort = txtOrt.Value.Trim
			.PLZ = txtPLZ.Value.Trim
			.Strasse = txtStrasse.Value.Trim
			.Telefon = txtTelefon.Value.Trim
			.Vorname = txtVorname.Value.Trim
			.Region = txtRegion.Value.Trim

			.Flag_Visible = chkIsVisible.Checked
			.ID_Personentyp = txtPersonentyp.Value
			.ID_Sprache = txtSprache.Value
			.GUID_Region = txtLand.Value
			.Flag_eMail_OnlineAuskunft = chkeMailOnlineAuskunft.Checked
			.Flag_OnlineAuskunft = chkOnlineAuskunft.Checked
			.ID_Anrede = txtAnrede.Value
			.Flag_Service = txtSynchronisation.Value

			' The branch depends on the form's ID_Personentyp, not on txtPersonentyp: for Behoerde
			' the text goes into Namenszusatz, for every other type into Institution.
			Select Case ID_Personentyp
				Case clsEnums.ePersonentyp.Behoerde : .Namenszusatz = txtInstitution.Value
				Case Else : .Institution = txtInstitution.Value
			End Select
			' Text that does not parse as a date clears the birth date instead of raising an
			' error.
			If IsDate(txtGeburtsdatum.Value) Then
				.Gebutsdatum = txtGeburtsdatum.Value
			Else
				.Gebutsdatum = Nothing
			End If

			' BatBase fields are written only when the user may edit them and their panel is
			' shown, so hidden controls cannot overwrite stored values with their blank defaults.
			If _App.UserRights.AllowEditBatBaseOrte = True AndAlso PanelDataBatBase.Visible Then
				.Beringergemeinschaft = txtBeringergemeinschaft_OLD.Value.Trim
				.Ansprechberinger = txtAnsprechberinger_OLD.Value.Trim
				.GUID_Ansprechberinger = txtAnsprechberinger.Value
			End If

			' BirdBase fields are written under the same rule, based only on whether their panel
			' is visible.
			If PanelDataBirdBase.Visible Then
				.Code_Beringer = txtCodeBeringer.Value.Trim
				.Zentrale = txtZentrale.Value
				.ID_BeringerStatus = txtBeringerStatus.Value
				.ID_Aktivitaet = txtAktivitaet.Value
				.ID_Mitteilung = txtMitteilung.Value
				.ID_Adressierung = txtAdressierung.Value
				.GUID_VerweisBeobachter = txtVerweis.Value
				.Arten = txtArten.Value
				.Software = txtSoftware.Value
				.AdresseAlternativ = txtAdresseAlternativ.Value
			End If

		End With

	End Sub

	''' <summary>
	''' Saves the record and returns True on success; when ShowMsg is set, errors are shown as one
	''' message box that lists each error on its own line.
	''' </summary>
	Private Function Store(ShowMsg As Boolean) As Boolean
		Dim Liste As List(Of String)
		Dim MsgError As String = ""

		' When editing is not allowed, any reasons found are shown and the method returns before
		' any control value is copied into the object.
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Liste = _Beobachter.LastCanStoreErrors
			If Liste.Count > 0 And ShowMsg Then
				MessageBox.Show(clsGlobalFunctions.StringListToString(Liste, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbNewLine), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
			Return False
		End If

		' The control values must be copied in before Store, or the fields would be saved with
		' their old values.
		Call WriteDataToBeobachter()

		If _Beobachter.Store(True, False) Then

			' A new record gets its ID only when it is saved, so the ID is copied back to let
			' later Apply clicks update that record rather than add it again.
			_ID_Beobachter = _Beobachter.ID_Beobachter

			_DialogResult = DialogResult.OK
			Return True
		Else
			Liste = _Beobachter.LastCanStoreErrors
			If Liste.Count > 0 Then
				If ShowMsg Then
					MessageBox.Show(clsGlobalFunctions.StringListToString(Liste, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbNewLine), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				End If
			End If
			Return False
		End If
	End Function

	''' <summary>
	''' Leaves the form open when saving fails, so the user can correct the input.
	''' </summary>
	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		If Not Store(True) Then Exit Sub
		Call Me.Close()
	End Sub

	''' <summary>
	''' Saves but always keeps the form open; RefreshButtons runs whether or not the save worked.
	''' </summary>
	Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
		Call Store(True)
		Call RefreshButtons()
	End Sub

	''' <summary>
	''' A change of person type changes which panels and buttons apply, so the layout and the
	''' buttons are refreshed.
	''' </summary>
	Private Sub txtPersonentyp_ValueChanged(Sender As Object) Handles txtPersonentyp.ValueChanged
		Call RefreshDesign()
		Call RefreshButtons()
	End Sub

	''' <summary>
	''' Lets the user pick one observer from a search list and adds it as a member.
	''' </summary>
	Private Sub AddMitglied_BatBase()
		Dim Dlg As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch

		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor
		_App.NetObjects.Functions.SetStyle_ListSearch(Dlg, _App)

		With Dlg
			.Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, False)
			.IndexColumn = "GUID_Beobachter"
			.HeaderTitle = "Beobachter hinzufügen"
			.Text = "MultiBaseCS"
			.ShowIndexColumn = False
			.VisibleColumns.Clear()
			.VisibleColumns.Add("Beobachter")
			.MultiSelect = False
		End With

		Me.Cursor = Cursors.Default
		' A member is added only on OK with a selected value that is a valid GUID; the second
		' argument of MappingAdd is passed empty.
		If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
			If Dlg.SelectedValues.Count = 0 Then Exit Sub

			If Not clsGlobalFunctions.IsGUID(Dlg.SelectedValue.ToString) Then Exit Sub

			_Beobachter.MappingAdd(Dlg.SelectedValue.ToString, "")
		End If

		' The list is rebuilt after the dialog whether the user confirmed or cancelled.
		Call FillGridMitglieder_BatBase()

		Dlg = Nothing
		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Works like AddMitglied_BirdBase's BatBase counterpart, but searches the combined ringer and
	''' finder data and shows the ringer code as well.
	''' </summary>
	Private Sub AddMitglied_BirdBase()
		Dim Dlg As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch

		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor
		_App.NetObjects.Functions.SetStyle_ListSearch(Dlg, _App)

		With Dlg
			' These technical columns are left out of the text search so that only the visible
			' data is matched.
			.ExcludeSearchColumns.Clear()
			.ExcludeSearchColumns.Add("Flag_Visible")
			.ExcludeSearchColumns.Add("Flag_Deleted")
			.ExcludeSearchColumns.Add("Flag_HomeZentrale")
			.ExcludeSearchColumns.Add("ID_Personentyp")
			.ExcludeSearchColumns.Add("Zentrale")
			.ExcludeSearchColumns.Add("Euring")
			.ExcludeSearchColumns.Add("STDTableRow")
			.ExcludeSearchColumns.Add("ID_Beobachter")

			.Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BeringerUndFinder, False)
			.IndexColumn = "GUID_Beobachter"
			.HeaderTitle = "Beobachter hinzufügen"
			.Text = "MultiBaseCS"
			.ShowIndexColumn = False
			.VisibleColumns.Clear()
			.VisibleColumns.Add("Beobachter")
			.VisibleColumns.Add("Code_Beringer")
			.MultiSelect = False
		End With

		Me.Cursor = Cursors.Default
		If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
			If Dlg.SelectedValues.Count = 0 Then Exit Sub

			If Not clsGlobalFunctions.IsGUID(Dlg.SelectedValue.ToString) Then Exit Sub

			_Beobachter.MappingAdd(Dlg.SelectedValue.ToString, "")
		End If

		Call FillGridMitglieder_BirdBase()

		Dlg = Nothing
		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Removes every member by its observer GUID; entries already marked as deleted are passed to
	''' MappingRemove again.
	''' </summary>
	Private Sub ClearMitglieder_BirdBase()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		For Each GUID As String In _Beobachter.Mapping.Keys
			_Beobachter.MappingRemove(_Beobachter.Mapping(GUID).GUID_Beobachter)
		Next

		Call FillGridMitglieder_BirdBase()
	End Sub

	Private Sub ClearMitglieder_BatBase()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		For Each GUID As String In _Beobachter.Mapping.Keys
			_Beobachter.MappingRemove(_Beobachter.Mapping(GUID).GUID_Beobachter)
		Next

		Call FillGridMitglieder_BatBase()
	End Sub

	''' <summary>
	''' Makes the one selected list entry the group's contact; with no selection or more than one,
	''' nothing changes.
	''' </summary>
	Private Sub SetNewABFromSelectedMitglied_BirdBase()
		Dim GUID As String = ""

		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		If lstGruppe.SelectedItems.Count <> 1 Then Exit Sub
		For Each Item As KryptonListItem In lstGruppe.SelectedItems
			' Entries whose Tag is not a GUID are skipped; if no entry passes, GUID stays empty
			' and matches no key below.
			If Not clsGlobalFunctions.IsGUID(Item.Tag) Then Continue For
			GUID = Item.Tag
			Exit For
		Next
		For Each GUID_Buffer As String In _Beobachter.Mapping.Keys
			If _Beobachter.MappingIsDeleted(GUID_Buffer) Then Continue For
			If GUID_Buffer = GUID Then

				' The contact is stored as the member's observer GUID, not as the mapping key kept
				' in Tag.
				_Beobachter.GUID_Ansprechberinger = _Beobachter.Mapping(GUID).GUID_Beobachter

				Exit For

			End If
		Next

		Call FillGridMitglieder_BirdBase()
	End Sub


	''' <summary>
	''' Removes every selected member, passing the mapping key from Tag to MappingRemove.
	''' </summary>
	Private Sub RemoveSelectedMitglied_BatBase()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		For Each Item As KryptonListItem In lstBatBaseMitglieder.SelectedItems

			If Not clsGlobalFunctions.IsGUID(Item.Tag) Then Continue For

			_Beobachter.MappingRemove(Item.Tag)

		Next

		Call FillGridMitglieder_BatBase()
	End Sub

	Private Sub RemoveSelectedMitglied_BirdBase()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		For Each Item As KryptonListItem In lstGruppe.SelectedItems

			If Not clsGlobalFunctions.IsGUID(Item.Tag) Then Continue For

			_Beobachter.MappingRemove(Item.Tag)

		Next

		Call FillGridMitglieder_BirdBase()
	End Sub


	''' <summary>
	''' Adds a licence through the licence dialog; the dialog form is created on first use and
	''' reused afterwards.
	''' </summary>
	Private Sub AddLizenz()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		If _EditLizenz Is Nothing Then
			_EditLizenz = New frmEditLizenz
			_EditLizenz.Application = _App
		End If
		' Each add starts from a fresh licence object, so values from an earlier edit do not carry
		' over.
		_EditLizenz.Lizenz = New clsBeobachterLizenz(_App)

		If _EditLizenz.ShowDialog() <> DialogResult.OK Then Exit Sub

		With _EditLizenz.Lizenz
			' Only the dialog's values are copied into the observer through LizenzAdd, not the
			' licence object itself.
			_Beobachter.LizenzAdd(.DatumStart, .DatumEnde, .ID_Bundesland, .Bemerkung)
		End With

		Call FillGridLizenzen()

	End Sub


	''' <summary>
	''' Removes every licence by its key and then rebinds the grid.
	''' </summary>
	Private Sub ClearLizenzen()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		For Each GUID As String In _Beobachter.Lizenzen.Keys
			_Beobachter.LizenzenRemove(GUID)
		Next

		Call FillGridLizenzen()
	End Sub

	Private Sub RemoveSelectedLizenz()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		' Reads the licence keys of all selected rows and skips any value that is not a GUID.
		For Each GUID As String In GridGroupingControlLizenzen.SelectedValuesList("GUID_BeobachterLizenz")
			If Not clsGlobalFunctions.IsGUID(GUID) Then Continue For

			_Beobachter.LizenzenRemove(GUID)

		Next

		Call FillGridLizenzen()
	End Sub


	''' <summary>
	''' Edits a licence only when exactly one grid row is selected and its key is a valid GUID.
	''' </summary>
	Private Sub EditSelectedLizenz()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		Dim GUID As String

		With GridGroupingControlLizenzen.Table
			If .SelectedRecords.Count <> 1 Then Exit Sub
			GUID = GridGroupingControlLizenzen.SelectedValuesList("GUID_BeobachterLizenz").Item(0)
			If Not clsGlobalFunctions.IsGUID(GUID) Then Exit Sub
			If _EditLizenz Is Nothing Then
				_EditLizenz = New frmEditLizenz
				_EditLizenz.Application = _App
			End If
			' Keys are compared with GUID_Equal, so the selected key finds its stored licence even
			' if its text form differs; the stored object is handed to the dialog directly.
			For Each GUID_Buffer As String In _Beobachter.Lizenzen.Keys
				If clsGlobalFunctions.GUID_Equal(GUID, GUID_Buffer) Then
					_EditLizenz.Lizenz = _Beobachter.Lizenzen(GUID_Buffer)
					' Cancelling the dialog leaves the method before LizenzEdit runs and before
					' the grid is rebuilt.
					If _EditLizenz.ShowDialog() <> DialogResult.OK Then Exit Sub
					Exit For
				End If
			Next

			With _EditLizenz.Lizenz
				_Beobachter.LizenzEdit(GUID, .DatumStart, .DatumEnde, .ID_Bundesland, .Bemerkung)
			End With
		End With

		Call FillGridLizenzen()

	End Sub

#Region "Gruppen"

	''' <summary>
	''' Lets the user pick one ringer group from a search list and adds it to this observer's
	''' groups.
	''' </summary>
	Private Sub AddGruppe_BirdBase()
		Dim Dlg As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch

		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor
		_App.NetObjects.Functions.SetStyle_ListSearch(Dlg, _App)

		With Dlg
			.ExcludeSearchColumns.Clear()
			.ExcludeSearchColumns.Add("Flag_Visible")
			.ExcludeSearchColumns.Add("Flag_Deleted")
			.ExcludeSearchColumns.Add("Flag_HomeZentrale")
			.ExcludeSearchColumns.Add("ID_Personentyp")
			.ExcludeSearchColumns.Add("Zentrale")
			.ExcludeSearchColumns.Add("Euring")
			.ExcludeSearchColumns.Add("STDTableRow")
			.ExcludeSearchColumns.Add("ID_Beobachter")
			.Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BeringerGruppen, False)
			.IndexColumn = "GUID_Beobachter"
			.HeaderTitle = "Gruppe hinzufügen"
			.Text = "MultiBaseCS"
			.ShowIndexColumn = False
			.VisibleColumns.Clear()
			.VisibleColumns.Add("Beobachter")
			.VisibleColumns.Add("Code_Beringer")
			.MultiSelect = False
		End With

		Me.Cursor = Cursors.Default
		If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
			If Dlg.SelectedValues.Count = 0 Then Exit Sub
			If Not clsGlobalFunctions.IsGUID(Dlg.SelectedValue.ToString) Then Exit Sub

			' A group is added only on OK with a selected value that is a valid GUID; the group
			' list is rebuilt afterwards in every case that reaches it.
			_Beobachter.GruppenAdd(Dlg.SelectedValue.ToString)
		End If

		Call FillGridGruppen_BirdBase()

		Dlg = Nothing
		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Removes every group by its parent observer GUID and then rebuilds the list.
	''' </summary>
	Private Sub ClearGruppen_BirdBase()
		Dim MsgError As String = ""
		If Not _Beobachter.CanEdit(MsgError, False) Then
			Exit Sub
		End If

		For Each GUID As String In _Beobachter.Gruppen.Keys
			_Beobachter.GruppenRemove(_Beobachter.Gruppen(GUID).GUID_ParentBeobachter)
		Next

		Call FillGridGruppen_BirdBase()
	End Sub


#End Region

#End Region

End Class
