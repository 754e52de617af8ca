' Loads the current ringing record held in _Beringungen into this control's input fields and keeps
' its lookup drop-downs in step with the shared ComboBoxDatasets cache. CheckCombo handles one
' control per call: it derives the record's value as a string, builds the control's data table
' from the cache or reuses the existing one, adds the value to the list if it is missing and then
' selects it. ReloadData can first refresh the whole cache and set every drop-down table to
' Nothing, which makes the next CheckCombo call rebuild them. It then copies the plain fields,
' runs CheckCombo for every drop-down and fills the old ring numbers before handing over to the
' record and the grid. The location list can also be rebuilt on its own, with all open popups
' closed first.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace BatBase
Partial Public Class ctlBatBase
	Inherits System.Windows.Forms.UserControl

#Region "Background-Member"

#End Region

#Region "Methoden"

	''' <summary>
	''' Control is compared by reference with Is, so only the branch for that exact control runs,
	''' and an object matching none of the branches changes nothing; the branches share one pattern,
	''' and each ends by assigning Value only after the list is known to contain it.
	''' </summary>
	Private Sub CheckCombo(Control As Object)

		' One list is shared by all branches and cleared before each use; it becomes the list of
		' display columns passed to AddDataTable.
		Dim lstDisplaymember As New List(Of String)
		Dim strValue As String
		' guidValue is only used to produce the formatted empty GUID when a stored GUID string is
		' blank.
		Dim guidValue As Guid

		'-----------------------------------------------------------
		' Entitäten
		'-----------------------------------------------------------
		If Control Is txtBeringer Then
			' A blank or whitespace-only observer GUID becomes the formatted Guid.Empty string, so
			' the drop-down always gets a concrete value to select.
			If _Beringungen.Beringung_GUID_Beobachter.Trim = "" Then
				guidValue = Guid.Empty
				strValue = FormatGUID_Std(guidValue.ToString)
			Else
				strValue = _Beringungen.Beringung_GUID_Beobachter
			End If

			' The table is rebuilt when the control has none yet or when the cache no longer holds
			' the observer dataset; Or evaluates both sides, so InCache is called even when
			' DataTable is Nothing.
			If txtBeringer.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer) Then
				lstDisplaymember.Clear()
				' Here the display column list holds just the dataset's own display member.
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer))

				With txtBeringer
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					' The table, its display and value members and the column list all come from
					' the shared cache for the same dataset type, so they stay consistent with
					' each other.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				' A table that is still valid is kept, and only ClearValues is run on it for this
				' dataset type instead of rebuilding it.
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer)
			End If

			' A value not found in the list, such as the empty GUID from a record without an
			' observer, is added with AddValue so that the assignment below can select it.
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer, strValue)
			End If
			' The control is refreshed only when it reports that it must be, and before Value is
			' set.
			If txtBeringer.MustRefresh Then txtBeringer.Refresh()
			txtBeringer.Value = strValue
		End If

		If Control Is txtOrt Then
			' Location follows the same rule as the observer: blank or whitespace-only becomes the
			' formatted empty GUID.
			If _Beringungen.Beringung_GUID_Ort.Trim = "" Then
				guidValue = Guid.Empty
				strValue = FormatGUID_Std(guidValue.ToString)
			Else
				strValue = _Beringungen.Beringung_GUID_Ort
			End If

			' Like the observer list, this table is also replaced once the cache stops holding the
			' location dataset, which lets a cache refresh of that type reach txtOrt.
			If txtOrt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte) Then
				lstDisplaymember.Clear()
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte))

				With txtOrt
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte, strValue)
			End If
			If txtOrt.MustRefresh Then txtOrt.Refresh()
			txtOrt.Value = strValue
		End If

		If Control Is txtArt Then
			' The species ID is numeric and goes straight through CStr with no blank handling,
			' e.g. 17 becomes "17".
			strValue = CStr(_Beringungen.Beringung_ID_Art)

			' Without an InCache check this table is only rebuilt when DataTable is Nothing, as
			' ReloadData(True) arranges.
			If txtArt.DataTable Is Nothing Then
				lstDisplaymember.Clear()
				' Species shows two display columns named literally here, rather than the
				' dataset's single display member.
				lstDisplaymember.Add("Art_User_Display")
				lstDisplaymember.Add("Art_Kuerzel_BatBase")

				With txtArt
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse, True, 0, cID_Modul, "", ""),
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse),
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse),
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse, strValue)
			End If
			If txtArt.MustRefresh Then txtArt.Refresh()
			txtArt.Value = strValue
		End If


		' Gender uses fixed items rather than a cached dataset.
		If Control Is cboGeschlecht Then
			' The items are added only while the combo is empty, so repeated calls keep the
			' existing list.
			If cboGeschlecht.CountItems = 0 Then
				With cboGeschlecht
					.Clear()
					' Sorting is off so the four entries stay in the order they are added, with
					' the no-selection entry 0 first.
					.IsSorted = False
					.AddItem(0, "- Keine Auswahl -", "", Nothing)
					.AddItem(1, "männlich", "", Nothing)
					.AddItem(2, "weiblich", "", Nothing)
					.AddItem(3, "unbekannt", "", Nothing)
				End With
			End If

			' When Beringung_Data is Nothing the list is still filled but no value is selected.
			If Not _Beringungen.Beringung_Data Is Nothing Then
				cboGeschlecht.Value = CStr(_Beringungen.Beringung_Data.Zusatz.Geschlecht)
			End If
		End If

		If Control Is txtAlter Then
			' Age reads Beringung_Data directly and, like species, is only rebuilt when its table
			' is Nothing.
			strValue = CStr(_Beringungen.Beringung_Data.ID_Alter)

			If txtAlter.DataTable Is Nothing Then
				lstDisplaymember.Clear()
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter))

				With txtAlter
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Alter, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, strValue)
			End If
			If txtAlter.MustRefresh Then txtAlter.Refresh()
			txtAlter.Value = strValue
		End If

		If Control Is txtReproduktion Then
			' Reproduction follows the same build-or-clear, add-if-missing and select pattern as
			' age.
			strValue = CStr(_Beringungen.Beringung_Data.ID_Reproduktion)

			If txtReproduktion.DataTable Is Nothing Then
				lstDisplaymember.Clear()
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))

				With txtReproduktion
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, strValue)
			End If
			If txtReproduktion.MustRefresh Then txtReproduktion.Refresh()
			txtReproduktion.Value = strValue
		End If

		If Control Is txtQuartier Then
			' The roost type ID is matched against the Quartiertyp dataset; the table is rebuilt
			' only when it is Nothing.
			strValue = CStr(_Beringungen.Beringung_Data.ID_Quartiertyp)

			If txtQuartier.DataTable Is Nothing Then
				lstDisplaymember.Clear()
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp))

				With txtQuartier
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, strValue)
			End If
			If txtQuartier.MustRefresh Then txtQuartier.Refresh()
			txtQuartier.Value = strValue
		End If

		If Control Is txtHabitat Then
			' Habitat uses the same pattern, with its value taken from ID_Habitat.
			strValue = CStr(_Beringungen.Beringung_Data.ID_Habitat)

			If txtHabitat.DataTable Is Nothing Then
				lstDisplaymember.Clear()
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat))

				With txtHabitat
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Habitat, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitat)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitat, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitat, strValue)
			End If
			If txtHabitat.MustRefresh Then txtHabitat.Refresh()
			txtHabitat.Value = strValue
		End If

		If Control Is txtBiotop Then
			' The biotope value comes from the Zusatz part of the record, and like observer and
			' location its table is also rebuilt when the cache stops holding the dataset.
			strValue = CStr(_Beringungen.Beringung_Data.Zusatz.ID_Biotop)

			If txtBiotop.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope) Then
				lstDisplaymember.Clear()
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope))

				With txtBiotop
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope, strValue)
			End If

			If txtBiotop.MustRefresh Then txtBiotop.Refresh()
			txtBiotop.Value = strValue
		End If

		If Control Is txtZustand Then
			' txtZustand is filled from ID_Verhalten and checked against the AktuellerZustand
			' dataset.
			strValue = CStr(_Beringungen.Beringung_Data.ID_Verhalten)

			If txtZustand.DataTable Is Nothing Then
				lstDisplaymember.Clear()
				lstDisplaymember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand))

				With txtZustand
					.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand, True, 0, cID_Modul, "", ""), _
								  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand), _
								  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand), _
								  lstDisplaymember)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand)
			End If

			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand, strValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand, strValue)
			End If
			If txtZustand.MustRefresh Then txtZustand.Refresh()
			txtZustand.Value = strValue
		End If

	End Sub

	''' <summary>
	''' Only the location dataset in the shared cache is refreshed; txtOrt itself is not touched
	''' until the next CheckCombo(txtOrt).
	''' </summary>
	Public Sub ReLoadCombo_Beringungsorte()
		_App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte)
	End Sub

	''' <summary>
	''' Schliesst alle Combos
	''' </summary>
	''' <remarks></remarks>
	Public Sub CloseCombos()
		' All nine filter text boxes are closed with ClosePopup(False); cboGeschlecht is not part
		' of this set.
		txtAlter.ClosePopup(False)
		txtArt.ClosePopup(False)
		txtBeringer.ClosePopup(False)
		txtBiotop.ClosePopup(False)
		txtHabitat.ClosePopup(False)
		txtOrt.ClosePopup(False)
		txtQuartier.ClosePopup(False)
		txtReproduktion.ClosePopup(False)
		txtZustand.ClosePopup(False)
	End Sub

	''' <summary>
	''' Reloadet die Comboboxen für einen Beringungsort
	''' </summary>
	''' <remarks></remarks>
	Public Sub RefreshCombo_Beringungsorte()
		' Popups are closed before the location branch of CheckCombo runs, which then either
		' rebuilds the table or clears it and re-adds the record's current location.
		CloseCombos()
		CheckCombo(txtOrt)
	End Sub

	''' <summary>
	''' With ReloadCombos False the existing drop-down tables are reused and only checked against
	''' the current record.
	''' </summary>
	Private Sub ReloadData(Optional ReloadCombos As Boolean = False)

		If ReloadCombos Then
			' The whole cache is refreshed first, so the tables rebuilt below are built from fresh
			' data.
			_App.NetObjects.ComboBoxDatasets.Refresh()

			'-----------------------------------------------------------
			' Alle Combos marken
			'-----------------------------------------------------------
			txtArt.DataTable = Nothing
			' Setting each table to Nothing forces CheckCombo into its rebuild branch; for
			' species, reproduction, roost, age, habitat and condition this is the only way, since
			' they do not check InCache.
			txtReproduktion.DataTable = Nothing
			txtQuartier.DataTable = Nothing
			txtAlter.DataTable = Nothing
			txtBeringer.DataTable = Nothing
			txtHabitat.DataTable = Nothing
			txtOrt.DataTable = Nothing
			txtZustand.DataTable = Nothing
			txtBiotop.DataTable = Nothing
		End If

		With _Beringungen
			txtRingnummer.Value = .Ringnummer
			' The date box is emptied first so a record without a date does not keep the previous
			' record's date; a present date is shown as dd.MM.yyyy, e.g. 05.07.2021.
			txtBeringungsdatum.Text = ""
			If .Beringung_Data.Datum.HasValue Then txtBeringungsdatum.Text = .Beringung_Data.Datum.Value.ToString("dd.MM.yyyy")
			' The measurements go through NZ with an empty-string fallback before being assigned.
			txtMasse.Value = NZ(_Beringungen.Beringung_Data.Masse, "")
			txtUnterarmlaenge.Value = NZ(_Beringungen.Beringung_Data.LenUnterarm, "")
			txtLange5Finger.Value = NZ(_Beringungen.Beringung_Data.Len5Finger, "")
			txtBemerkung.Value = .Beringung_Data.Bemerkung

			' The drop-downs are synchronised after the plain fields, one CheckCombo call per
			' control.
			CheckCombo(txtBeringer)
			CheckCombo(txtOrt)
			CheckCombo(txtArt)
			CheckCombo(cboGeschlecht)
			CheckCombo(txtAlter)
			CheckCombo(txtReproduktion)
			CheckCombo(txtQuartier)
			CheckCombo(txtHabitat)
			CheckCombo(txtBiotop)
			CheckCombo(txtZustand)

			chkKarteGesendet.Checked = _Beringungen.Beringung_Data.Zusatz.Flag_Benachrichtigt

			' The list is cleared before the old ring numbers are added so entries from a previous
			' record do not remain.
			lstAlteRingnummern.Items.Clear()
			For Each strOld As String In _Beringungen.AlteRingnummern
				lstAlteRingnummern.Items.Add(strOld)
			Next
			' Setting Sorted to True orders the items as strings, so for example "A10" comes
			' before "A9".
			lstAlteRingnummern.Sorted = True
		End With

		' ResetData runs only after every control has been filled from the record, followed by
		' ReloadData_Zusatz and FillDataGrid(False).
		_Beringungen.ResetData()
		ReloadData_Zusatz()
		FillDataGrid(False)
	End Sub

#End Region

End Class
End Namespace
