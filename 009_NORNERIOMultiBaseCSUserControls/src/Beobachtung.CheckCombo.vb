' Keeps each lookup field of the observation editor in step with one value, filling each
' FilterTextBox from the shared ComboBoxDatasets source. CheckCombo is handed one control and the
' value to show, and only the block whose control matches does any work. Each block builds the
' control's table from StdDataTable when it has none or the source reports a change; otherwise it
' calls ClearValues on the table it already has. It then adds the value if it is missing, calls
' Refresh when MustRefresh is set, and assigns Value. State kept between calls lives on the
' controls: Ticks holds the source version that IsUpdated compares against, and Tag holds the
' category, category-add-in pair or origin filter a table was built for, so a change there forces
' a rebuild.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.XML
Imports NORNERIO.Standard.Controls
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses.clsSimpleList
Imports NORNERIO.Standard.Components
Imports GMap.NET
Imports DevExpress.XtraEditors.Repository
Partial Public Class Beobachtung
	Inherits System.Windows.Forms.UserControl

#Region "Set ComboBoxes"

	''' <summary>
	''' Control is compared by reference against each lookup field, so any other object falls
	''' through every test and nothing happens. sValue is the key to select. Several blocks call
	''' Trim on it before anything else, so those blocks need a non-Nothing string. Blocks are
	''' separate If statements, not ElseIf, so every test is evaluated on each call.
	''' </summary>
	Private Sub CheckCombo(Control As Object, sValue As String)

		' One list is shared by all blocks. Each block clears it and adds exactly one display
		' member before passing it to AddDataTable, so nothing carries over from an earlier block.
		Dim listDisplayMember As New List(Of String)
		' Used only by the origin block. It starts empty, so StdDataTable gets no origin filter
		' unless the user's mode sets one.
		Dim Herkunft_Filter As String = ""

		' Every block reads _Beobachtung, mostly its ID_Kategorie, so nothing is done until an
		' observation is loaded.
		If _Beobachtung Is Nothing Then Exit Sub

		' The species field is handled entirely by CheckComboArt. The tests below still run
		' afterwards, but only one of them matches a given control.
		If Control Is txtArt Then
			CheckComboArt(sValue)
		End If

		If Control Is txtBeobachter Then

			' A blank or whitespace-only value is replaced by the empty Guid formatted through
			' FormatGUID_Std. The lookups and AddValue below then work with that key and not with
			' an empty string.
			If sValue.Trim = "" Then sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)

			' The table is rebuilt when it is missing or when IsUpdated reports a change since the
			' version stored in Ticks. VB's Or does not short-circuit, so IsUpdated is called even
			' when DataTable is Nothing.
			If txtBeobachter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter,
																												txtBeobachter.Ticks) = True Then
				listDisplayMember.Clear()
				' The dataset's own display member is the one column offered for display and
				' filtering in this field.
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

				With txtBeobachter
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					' The table comes from StdDataTable for the observer dataset, restricted by
					' the observation's category. It passes Unbekannt as the add-in type and empty
					' strings for both filter arguments, together with the dataset's display and
					' value members.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
																 listDisplayMember)

					' Set again after every rebuild, together with Type and OwnerForm, so a
					' freshly added table always gets the same display settings.
					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtBeobachter
					' The existing table is kept, and ClearValues is called for this dataset type
					' before the value check below. This happens whenever the source reports no
					' change for the stored Ticks.
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
				End With

			End If

			' If the key is not in the table, AddValue puts it there. Value can then always be set
			' to sValue, even for a key the standard table did not deliver, for example the
			' empty-Guid default from above.
			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
				With txtBeobachter
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
				End With
			End If

			With txtBeobachter
				' Refresh runs before Value is assigned, so the new value is applied to the
				' refreshed list rather than to the previous one.
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
				' Ticks is stored only after the table and value are in place. The next call's
				' IsUpdated check then compares against the version just loaded, and an unchanged
				' source leads to the ClearValues branch instead of a rebuild.
				.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
			End With

		End If

		' The determiner field draws on the same Beobachter dataset type as the observer field but
		' keeps its own Ticks. Each field therefore decides separately whether its table is out of
		' date.
		If Control Is txtBestimmer Then

			If sValue.Trim = "" Then sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)

			If txtBestimmer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter,
																												 txtBestimmer.Ticks) = True Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

				With txtBestimmer
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtBestimmer
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
				With txtBestimmer
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
				End With
			End If

			With txtBestimmer
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
				.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
			End With

		End If

		' A blank date precision becomes "0". Here the rebuild is decided by InCache rather than
		' by IsUpdated, and no Ticks are stored, because this block never compares versions.
		If Control Is txtDatumsgenauigkeit Then
			If sValue.Trim = "" Then sValue = "0"

			' Rebuilds when the table is missing or InCache reports false for the date-precision
			' dataset. Otherwise it only clears values on the existing table.
			If txtDatumsgenauigkeit.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum))

				With txtDatumsgenauigkeit
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtDatumsgenauigkeit
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtDatumsgenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue) = False Then
				With txtDatumsgenauigkeit
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue)
				End With
			End If

			With txtDatumsgenauigkeit
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

		End If

		' The collection field follows the observer pattern. A blank key becomes the formatted
		' empty Guid, and the stored Ticks decide whether the Sammlung table is rebuilt.
		If Control Is txtSammlung Then

			If sValue.Trim = "" Then sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)

			If txtSammlung.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Sammlung,
																												txtSammlung.Ticks) = True Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung))

				With txtSammlung
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtSammlung
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue) = False Then
				With txtSammlung
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue)
				End With
			End If

			With txtSammlung
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
				.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
			End With

		End If

		' The origin list can be narrowed by a filter that depends on the current user. The filter
		' is worked out first, because a filter change has to discard the old table before the
		' rebuild test runs.
		If Control Is txtHerkunft Then

			Herkunft_Filter = ""
			' Any mode other than the two cases below leaves the filter empty, so StdDataTable
			' gets no origin restriction.
			Select Case _App.User.Herkunft_Mode

				' With ExpandRights, the filter applies only to an existing observation whose
				' GUID_User differs from the current user. A new observation, or one owned by the
				' current user, gets the unfiltered list.
				Case clsEnums.eModeHerkunft.ExpandRights
					If Me.Beobachtung_IsNew = False Then
						If BaseClasses.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_User, _App.User.GUID_User) = False Then
							Herkunft_Filter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
						End If
					End If

				' With ReduceRights, the filter applies whenever the user has origin items,
				' whether the observation is new or not.
				Case clsEnums.eModeHerkunft.ReduceRights
					If _App.User.Herkunft_HasItems = True Then
						Herkunft_Filter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
					End If

			End Select

			' Tag holds the filter the current table was built with. AndAlso keeps Tag from being
			' read when there is no table. Example: a table built with an empty filter, then a
			' call with a non-empty filter, leaves Tag and filter unequal, so the table is cleared
			' and rebuilt below.
			If txtHerkunft.DataTable IsNot Nothing AndAlso txtHerkunft.Tag.ToString <> Herkunft_Filter Then
				txtHerkunft.ClearDataTable()
			End If

			' The blank-value default comes after the filter step, so the key check and AddValue
			' below always see a non-empty key.
			If sValue.Trim = "" Then sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)

			If txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft,
																												txtHerkunft.Ticks) = True Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

				With txtHerkunft
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					' The origin filter is the fifth argument of StdDataTable. It is the only
					' block here that passes a non-empty filter string.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, _Beobachtung.ID_Kategorie,
																																		clsEnums.eAddInType.Unbekannt, Herkunft_Filter, ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtHerkunft
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then
				With txtHerkunft
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
				End With
			End If

			With txtHerkunft
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
				.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)

				' The filter is stored last, so the comparison on the next call tests against the
				' filter this table was actually built with.
				.Tag = Herkunft_Filter
			End With

		End If

		' The source field has no blank-value default and calls no Trim. sValue, empty or not, is
		' passed to ContainsValue and AddValue as given.
		If Control Is txtQuelle Then

			If txtQuelle.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Quelle,
																												txtQuelle.Ticks) = True Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle))

				With txtQuelle
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quelle, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtQuelle
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) = False Then
				With txtQuelle
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
				End With
			End If

			With txtQuelle
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
				.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Quelle)
			End With
		End If

		' The synchronisation table is built only once, when none exists, and passes False as
		' StdDataTable's second argument where all other blocks pass True. There is no ClearValues
		' or AddValue step, so a key missing from the table is not added before Value is set.
		If Control Is txtSyncronisation Then
			If txtSyncronisation.DataTable Is Nothing Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))

				With txtSyncronisation
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With

			End If

			If txtSyncronisation.MustRefresh = True Then txtSyncronisation.Refresh()
			txtSyncronisation.Value = sValue

		End If

		' The publication field is rebuilt on a missing table or a cache miss. Like the
		' date-precision block, it keeps no Ticks.
		If Control Is txtHerausgabe Then

			If txtHerausgabe.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))

				With txtHerausgabe
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtHerausgabe
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) = False Then
				With txtHerausgabe
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)
				End With
			End If

			If txtHerausgabe.MustRefresh = True Then txtHerausgabe.Refresh()
			txtHerausgabe.Value = sValue
		End If

		' The usage field follows the same cache-based pattern as the publication field, with no
		' blank-value default and no Ticks.
		If Control Is txtVerwendung Then

			If txtVerwendung.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verwendung) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung))

				With txtVerwendung
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtVerwendung
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) = False Then
				With txtVerwendung
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)
				End With
			End If

			If txtVerwendung.MustRefresh = True Then txtVerwendung.Refresh()
			txtVerwendung.Value = sValue
		End If

		' The tolerance field follows the cache-based pattern. In addition, its rows are ordered
		' by a sort column after each rebuild.
		If Control Is txtToleranz Then

			If txtToleranz.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))

				With txtToleranz
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz),
																 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz),
																 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
					' After a rebuild the list is sorted ascending on ID_Sort rather than left in
					' the order AddDataTable gives. This is set only in the rebuild branch, so a
					' kept table keeps whatever sort it already had.
					.SortedColumn = "ID_Sort"
					.SortDirection = System.ComponentModel.ListSortDirection.Ascending

				End With
			Else

				With txtToleranz
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue) = False Then
				With txtToleranz
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)
				End With
			End If

			If txtToleranz.MustRefresh = True Then txtToleranz.Refresh()
			txtToleranz.Value = sValue
		End If


#Region "NAME BEGINNS"
		' Region and habitat use the Ticks-based rebuild test like the observer field, but they
		' apply no blank-value default.
		If Control Is txtRegion Then

			If txtRegion.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Region,
																										  txtRegion.Ticks) = True Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Region))

				With txtRegion
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Region, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Region),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Region),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtRegion
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region, sValue) = False Then
				With txtRegion
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region, sValue)
				End With
			End If

			With txtRegion
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
				.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Region)
			End With
		End If

		' The habitat field works like the region field. Its Ticks are stored after Value, so the
		' next IsUpdated check compares against the Biotop version used here.
		If Control Is txtBiotop Then

			If txtBiotop.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Biotop,
																											  txtBiotop.Ticks) = True Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop))

				With txtBiotop
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Biotop, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True

				End With
			Else

				With txtBiotop
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, sValue) = False Then
				With txtBiotop
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, sValue)
				End With
			End If

			With txtBiotop
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
				.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Biotop)
			End With
		End If

		' The evidence-type list depends on the observation's category. The table is discarded
		' when the dataset is not in the cache, and also when the category it was built for
		' differs from the current one.
		If Control Is txtNachweistyp Then

			If _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp) = False Then txtNachweistyp.ClearDataTable()
			If Not (txtNachweistyp.DataTable Is Nothing) Then
				' Tag holds the ID_Kategorie that is stored further down. CInt on a Tag of Nothing
				' yields 0, so an unset Tag compares as category 0.
				If CInt(txtNachweistyp.Tag) <> _Beobachtung.ID_Kategorie Then txtNachweistyp.ClearDataTable()
			End If

			' The InCache test is repeated here. A cache miss leads to a rebuild even if the table
			' object still exists after ClearDataTable.
			If txtNachweistyp.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp))

				With txtNachweistyp
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtNachweistyp
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp, sValue) = False Then
				With txtNachweistyp
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp, sValue)
				End With
			End If

			With txtNachweistyp
				' The category is recorded before the value is set, so the next call can tell
				' whether the table still matches the observation's category.
				.Tag = _Beobachtung.ID_Kategorie

				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			' After the value is set, SetDescriptionRefListItems is given the control and the
			' evidence-type table. The same call follows the age, behaviour, quality,
			' reproduction, substrate, substrate-state, cover and roost blocks, each with its own
			' table.
			SetDescriptionRefListItems(txtNachweistyp, clsTables.eTables.tblNachweistyp)

		End If

		' The age list depends on both the category and the add-in type. Tag therefore stores
		' both, joined by a hyphen.
		If Control Is txtAlter Then

			If txtAlter.DataTable IsNot Nothing Then
				' If either part differs from the current observation, the composed string differs
				' from Tag and the table is discarded. Example: a table built for category 3 and a
				' change of only the add-in gives a new string after "3-", so the table is
				' rebuilt.
				If txtAlter.Tag.ToString.Trim <> _Beobachtung.ID_Kategorie & "-" & _Beobachtung.ID_AddIn Then txtAlter.ClearDataTable()
			End If

			If txtAlter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Alter) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter))

				With txtAlter
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					' This is the only block that passes _Beobachtung.ID_AddIn to StdDataTable;
					' every other block passes Unbekannt. Its table therefore has to be rebuilt
					' whenever the add-in changes.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Alter, True, _Beobachtung.ID_Kategorie, _Beobachtung.ID_AddIn, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Alter),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtAlter
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue) = False Then
				With txtAlter
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue)
				End With
			End If

			With txtAlter
				' The tag is set before Refresh and Value, in the same "category-add-in" form that
				' the comparison at the top of this block builds.
				.Tag = _Beobachtung.ID_Kategorie & "-" & _Beobachtung.ID_AddIn
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtAlter, clsTables.eTables.tblAlter)

		End If

		' The behaviour field also discards its table on a cache miss or a category change. Unlike
		' the similar blocks, its rebuild test further down looks only at whether a table exists.
		If Control Is txtVerhalten Then

			If _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) = False Then txtVerhalten.ClearDataTable()
			' The category check runs when a table exists or the dataset is not cached. Tag is
			' compared through CInt, so an unset Tag counts as 0.
			If Not (txtVerhalten.DataTable Is Nothing) Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) = False Then
				If Not (CInt(txtVerhalten.Tag) = _Beobachtung.ID_Kategorie) Then txtVerhalten.ClearDataTable()
			End If

			' Only a missing table leads to a rebuild here. Whether a cache miss or a changed
			' category leads to a rebuild therefore depends on the ClearDataTable calls above.
			If txtVerhalten.DataTable Is Nothing Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))

				With txtVerhalten
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtVerhalten
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) = False Then
				With txtVerhalten
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
				End With
			End If

			With txtVerhalten
				' Stores the category so the next call's Tag comparison can detect a change.
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtVerhalten, clsTables.eTables.tblVerhalten)

		End If

		' The quality field uses the plain cache-based pattern and keeps no Tag, so a category
		' change alone does not rebuild its table.
		If Control Is txtQualitaet Then

			If txtQualitaet.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))

				With txtQualitaet
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtQualitaet
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) = False Then
				With txtQualitaet
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
				End With
			End If

			With txtQualitaet
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtQualitaet, clsTables.eTables.tblQualitaet)

		End If

		' The reproduction field discards its table on a cache miss or when Tag differs from the
		' current category, then rebuilds as the evidence-type field does.
		If Control Is txtReproduktion Then

			If _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) = False Then txtReproduktion.ClearDataTable()
			If Not (txtReproduktion.DataTable Is Nothing) Then
				If Not (CInt(txtReproduktion.Tag) = _Beobachtung.ID_Kategorie) Then txtReproduktion.ClearDataTable()
			End If

			If txtReproduktion.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))

				With txtReproduktion
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtReproduktion
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) = False Then
				With txtReproduktion
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
				End With
			End If

			With txtReproduktion
				' The category is recorded before Value, matching the CInt(Tag) comparison at the
				' start of this block.
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtReproduktion, clsTables.eTables.tblReproduktion)

		End If

		' The substrate field uses the plain cache-based pattern. Its table is built with the
		' current category but is not rebuilt when only the category changes.
		If Control Is txtSubstrat Then

			If txtSubstrat.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Substrat) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Substrat))

				With txtSubstrat
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Substrat, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Substrat),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Substrat),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtSubstrat
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstrat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat, sValue) = False Then
				With txtSubstrat
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat, sValue)
				End With
			End If

			With txtSubstrat
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtSubstrat, clsTables.eTables.tblSubstrat)

		End If

		' The substrate-state field follows the substrate pattern: rebuild on a missing table or a
		' cache miss, with no Tag and no Ticks.
		If Control Is txtSubstratzustand Then

			If txtSubstratzustand.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand))

				With txtSubstratzustand
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtSubstratzustand
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstratzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand, sValue) = False Then
				With txtSubstratzustand
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.SubstratZustand, sValue)
				End With
			End If

			With txtSubstratzustand
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtSubstratzustand, clsTables.eTables.tblSubstratzustand)

		End If

		' The cover field follows the same cache-based pattern as the substrate fields.
		If Control Is txtDeckungsgrad Then

			If txtDeckungsgrad.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad))

				With txtDeckungsgrad
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtDeckungsgrad
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtDeckungsgrad.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, sValue) = False Then
				With txtDeckungsgrad
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, sValue)
				End With
			End If

			With txtDeckungsgrad
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtDeckungsgrad, clsTables.eTables.tblDeckungsgrad)

		End If

		' The host-tree field follows the cache-based pattern and is not followed by a
		' SetDescriptionRefListItems call.
		If Control Is txtTraegerbaum Then

			If txtTraegerbaum.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume))

				With txtTraegerbaum
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtTraegerbaum
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtTraegerbaum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, sValue) = False Then
				With txtTraegerbaum
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, sValue)
				End With
			End If

			With txtTraegerbaum
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

		End If

		' The roost field follows the cache-based pattern. Its description call uses
		' tblQuartiertyp.
		If Control Is txtQuartier Then

			If txtQuartier.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp))

				With txtQuartier
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtQuartier
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue) = False Then
				With txtQuartier
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue)
				End With
			End If

			With txtQuartier
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtQuartier, clsTables.eTables.tblQuartiertyp)

		End If

		' The count-precision table is discarded on a cache miss. A blank value becomes "256"
		' through CStr(256).
		If Control Is txtGenauigkeitAnzahl Then

			If _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl) = False Then txtGenauigkeitAnzahl.ClearDataTable()
			If sValue.Trim = "" Then sValue = CStr(256)

			If txtGenauigkeitAnzahl.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl))

				With txtGenauigkeitAnzahl
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					' Nothing is passed where the other blocks pass the category, so this table
					' does not depend on the observation's category. Accordingly, no Tag is kept.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, True, Nothing, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtGenauigkeitAnzahl
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGenauigkeitAnzahl.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue) = False Then
				With txtGenauigkeitAnzahl
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue)
				End With
			End If

			With txtGenauigkeitAnzahl
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With
		End If

		' The unit list depends on the category. It is discarded on a cache miss or when Tag, read
		' through CInt, differs from the current ID_Kategorie.
		If Control Is txtEinheit Then

			If _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Einheit) = False Then txtEinheit.ClearDataTable()

			If Not (txtEinheit.DataTable Is Nothing) Then
				If Not (CInt(txtEinheit.Tag) = _Beobachtung.ID_Kategorie) Then txtEinheit.ClearDataTable()
			End If

			If txtEinheit.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Einheit) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))

				With txtEinheit
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtEinheit
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) = False Then
				With txtEinheit
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
				End With
			End If

			With txtEinheit
				' Stores the category that this unit table was built for, for the comparison at
				' the start of the block on the next call.
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With

			SetDescriptionRefListItems(txtEinheit, clsTables.eTables.tblEinheiten)


		End If

		' The evidence-certainty table is discarded on a cache miss. It has no blank-value default
		' and no category-tracking Tag.
		If Control Is txtNachweissicherheit Then

			If _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit) = False Then txtNachweissicherheit.ClearDataTable()

			If txtNachweissicherheit.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit) = False Then
				listDisplayMember.Clear()
				listDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit))

				With txtNachweissicherheit
					.Type = FilterTextBox.eType.Normal
					.OwnerForm = Me.ParentForm

					' As in the count-precision block, Nothing replaces the category, so the table
					' built here does not vary with the observation's category.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, True, Nothing, clsEnums.eAddInType.Unbekannt, "", ""),
																				 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit),
																				 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit),
																				 listDisplayMember)

					.IsShowAllIfOnlyOneLeft = True
				End With

			Else

				With txtNachweissicherheit
					_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit)
				End With

			End If

			If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue) = False Then
				With txtNachweissicherheit
					_App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue)
				End With
			End If

			With txtNachweissicherheit
				If .MustRefresh = True Then .Refresh()

				.Value = sValue
			End With
		End If

#End Region

	End Sub

#End Region

End Class
