' A user control that collects the settings for an FFH analysis: one species or one species group,
' a start and end year, an EPSG code and three option checkboxes. The group box holds ordinary
' groups as positive IDs and special groups as negative IDs. The two ID properties split that one
' value by its sign. LoadData needs Application to be set first. It rebuilds both lookup boxes
' through CheckCombo and then restores the other inputs from application settings keyed by the app
' title. The change handlers write each later edit back under those same keys. _IsLoading stops
' them from doing so while LoadData runs. A positive choice in either the species box or the group
' box resets the other box to 0.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class FFH_Analysis_1
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Eigenschaften"
	''' <summary>
	''' Only the Application setter assigns this field, and it ignores Nothing, so once set it
	''' cannot be cleared. CheckCombo exits early while the field is still Nothing.
	''' </summary>
	Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
	''' <summary>
	''' This is True only while LoadData runs. Every settings-saving handler checks it, so restoring
	''' values does not immediately write them back.
	''' </summary>
	Private _IsLoading As Boolean = False

	<ComponentModel.Browsable(False)>
	<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>
	Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
		Get
			Return _App
		End Get
		Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
			If value Is Nothing Then Exit Property
			_App = value
		End Set
	End Property

	''' <summary>
	''' The getter returns 0 when the box text is not numeric. The setter ignores values of 1752 or
	''' less, so setting 1700 leaves the box unchanged.
	''' </summary>
	Public Property StartJahr As Integer
		Get
			If clsGlobalFunctions.IsNumber(Me.txtStartJahr.Value) Then
				Return CType(Me.txtStartJahr.Value, Integer)
			Else
				Return 0
			End If
		End Get
		Set(value As Integer)
			If value > 1752 Then
				Me.txtStartJahr.Value = CStr(value)
			End If
		End Set
	End Property

	Public Property EndJahr As Integer
		Get
			If clsGlobalFunctions.IsNumber(Me.txtEndJahr.Value) Then
				Return CType(Me.txtEndJahr.Value, Integer)
			Else
				Return 0
			End If
		End Get
		Set(value As Integer)
			If value > 1752 Then
				Me.txtEndJahr.Value = CStr(value)
			End If
		End Set
	End Property

	''' <summary>
	''' The getter falls back to 4326 when the combo's EPSG is not numeric. This differs from the
	''' 31467 default that LoadData uses when no setting is stored.
	''' </summary>
	Public Property EPSG As Integer
		Get
			If clsGlobalFunctions.IsNumber(Me.cboEPSG.EPSG) Then
				Return CType(Me.cboEPSG.EPSG, Integer)
			Else
				Return 4326
			End If
		End Get
		Set(value As Integer)
			Me.cboEPSG.EPSG = value
		End Set
	End Property

	Public ReadOnly Property IsUsePartPlaces As Boolean
		Get
			Return Me.chk_UsePartPlaces.Checked
		End Get
	End Property

	Public ReadOnly Property IsUseRatingYear As Boolean
		Get
			Return Me.chk_UseRatings_Year.Checked
		End Get
	End Property

	Public ReadOnly Property IsUseCRatings As Boolean
		Get
			Return Me.chk_UseCRatings.Checked
		End Get
	End Property

	Public ReadOnly Property ID_Art As Integer
		Get
			If Not IsNumeric(Me.txtArt.Value) Then
				Return 0
			Else
				Return CType(Me.txtArt.Value, Integer)
			End If
		End Get
	End Property

	''' <summary>
	''' Only positive values of the shared group box count as ordinary groups. For example, "-3"
	''' yields 0 here and 3 from ID_SpezielleGruppe.
	''' </summary>
	Public ReadOnly Property ID_Artengruppe As Integer
		Get
			If Not IsNumeric(Me.txtArtengruppe.Value) Then
				Return 0
			Else
				If CType(Me.txtArtengruppe.Value, Integer) < 0 Then
					Return 0
				Else
					Return CType(Me.txtArtengruppe.Value, Integer)
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Special groups are listed with negative values; "-3" gives 3 here, the group's own ID.
	''' </summary>
	Public ReadOnly Property ID_SpezielleGruppe As Integer
		Get
			If Not IsNumeric(Me.txtArtengruppe.Value) Then
				Return 0
			Else
				If CType(Me.txtArtengruppe.Value, Integer) > 0 Then
					Return 0
				Else
					Return CType(Me.txtArtengruppe.Value, Integer) * -1
				End If
			End If
		End Get
	End Property
#End Region

#Region "Methoden"
	''' <summary>
	''' The order matters. The FFH species dataset is refreshed, both boxes are rebound and given
	''' their current values again, and only then are the saved settings applied while _IsLoading is
	''' True.
	''' </summary>
	Public Sub LoadData()
		_IsLoading = True

		Me._App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
		' ID_Art reads the box's current value, so the current selection survives the rebinding. A
		' non-numeric value falls back to 0.
		Me.CheckCombo(Me.txtArt, CStr(Me.ID_Art))
		If Me.ID_Artengruppe > 0 Then
			Me.CheckCombo(Me.txtArtengruppe, CStr(Me.ID_Artengruppe))

		ElseIf Me.ID_SpezielleGruppe > 0 Then
			' ID_SpezielleGruppe is positive in this branch. Multiplying by -1 restores the
			' negative form stored in the box, so 3 is written back as "-3".
			Me.CheckCombo(Me.txtArtengruppe, CStr(Me.ID_SpezielleGruppe * (-1)))

		Else
			Me.CheckCombo(Me.txtArtengruppe, CStr(0))

		End If

		' The current year is the default when no setting exists. The StartJahr and EndJahr
		' setters then discard stored years of 1752 or less.
		Me.StartJahr = CType(Me.Application.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_Startjahr", CStr(Year(Now))), Integer)
		Me.EndJahr = CType(Me.Application.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_Endjahr", CStr(Year(Now))), Integer)
		Me.cboEPSG.EPSG = CType(Me.Application.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_EPSG", CStr(31467)), Integer)
		' Stored flags are the strings produced by CStr(Boolean), which CType converts back to
		' Boolean. On first use all three checkboxes default to True.
		Me.chk_UsePartPlaces.Checked = CType(Me.Application.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_UsePartPlaces", CStr(True)), Boolean)
		Me.chk_UseRatings_Year.Checked = CType(Me.Application.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_UseRatings_Year", CStr(True)), Boolean)
		Me.chk_UseCRatings.Checked = CType(Me.Application.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_UseCRatings", CStr(True)), Boolean)

		_IsLoading = False
	End Sub

	''' <summary>
	''' This method binds one of the two filter boxes to its lookup table and then selects sValue.
	''' Any control other than txtArt or txtArtengruppe is ignored.
	''' </summary>
	Private Sub CheckCombo(Control As Object, sValue As String)
		Dim arrVisibleFields As New List (Of String)
		Dim sDisplayMember As String = ""
		Dim sSortField As String = ""
		Dim sCustomSQl As String = ""

		If _App Is Nothing Then Exit Sub
		If Control Is Me.txtArt Then
			sDisplayMember = "Art_User_Display"
			' Assigning 0 to the String parameter converts it to "0", so a blank value selects ID
			' 0.
			If sValue.Trim = "" Then
				sValue = 0
			End If

			' The table is rebuilt when none is bound yet or when the FFHArten dataset is no
			' longer cached. Otherwise the bound table is kept, and only its visible columns are
			' reset and its values cleared.
			If Me.txtArt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then
				arrVisibleFields.Clear
				arrVisibleFields.Add(sDisplayMember)
				' The species list is restricted to the IDs that GetFFHIDsArtInSQL returns. An
				' empty result leaves the filter string empty instead of producing "ID_Art IN ()".
				sCustomSQl = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Me.Application)
				If sCustomSQl.Trim <> "" Then sCustomSQl = "ID_Art IN (" & sCustomSQl & ")"
				With Me.txtArt
					.Type = FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, 0, sCustomSQl, ""), sDisplayMember, Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), arrVisibleFields)
				End With
			Else
				arrVisibleFields.Clear
				arrVisibleFields.Add(sDisplayMember)
				Me.txtArt.VisibleColumns = arrVisibleFields
				With Me.txtArt
					Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
				End With
			End If

			If Me.txtArt.DisplayMember <> sDisplayMember Then
				Me.txtArt.DisplayMember = sDisplayMember
			End If

			With Me.txtArt
				' The box is refreshed only when it reports MustRefresh, before the value is set.
				If .MustRefresh = True Then
					.Refresh()
				End If
				.Value = sValue
			End With

		ElseIf Control Is Me.txtArtengruppe Then
			sDisplayMember = "Gruppe"
			If sValue.Trim = "" Then
				sValue = 0
			End If

			' This branch uses the same rebuild-or-reuse rule as the species box. No custom filter
			' is applied, so special groups come from the dataset itself.
			If Me.txtArtengruppe.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen) = False Then
				arrVisibleFields.Clear
				arrVisibleFields.Add(sDisplayMember)
				With Me.txtArtengruppe
					.Type = FilterTextBox.eType.DropDown
					.OwnerForm = Me.ParentForm
					.AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen, True, 0, 0, "", ""), sDisplayMember, Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen), arrVisibleFields)
				End With
			Else
				arrVisibleFields.Clear
				arrVisibleFields.Add(sDisplayMember)
				Me.txtArtengruppe.VisibleColumns = arrVisibleFields
				With Me.txtArtengruppe
					Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen)
				End With
			End If

			If Me.txtArtengruppe.DisplayMember <> sDisplayMember Then
				Me.txtArtengruppe.DisplayMember = sDisplayMember
			End If

			With Me.txtArtengruppe
				If .MustRefresh = True Then
					.Refresh()
				End If
				.Value = sValue
			End With
		End If
	End Sub

#End Region

#Region "Ereignisse"
	Private Sub txtEndJahr_ValueChanged() Handles txtEndJahr.ValueChanged
		If _IsLoading = True Then Exit Sub

		' Only numeric text is saved, so a half-typed or cleared year keeps the last stored value.
		If clsGlobalFunctions.IsNumber(Me.txtEndJahr.Value) = True Then
			_App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_Endjahr", Me.txtEndJahr.Value)
		End If
	End Sub

	Private Sub txtStartJahr_ValueChanged() Handles txtStartJahr.ValueChanged
		If _IsLoading = True Then Exit Sub

		If clsGlobalFunctions.IsNumber(Me.txtStartJahr.Value) = True Then
			_App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_Startjahr", Me.txtStartJahr.Value)
		End If
	End Sub

	Private Sub cboEPSG_EPSGChanged(sender As Object, NewEPSG As Integer) Handles cboEPSG.EPSGChanged
		If _IsLoading = True Then Exit Sub

		' Non-positive codes are not saved, and nothing is saved while Application is Nothing.
		If NewEPSG > 0 Then
			If Me.Application IsNot Nothing Then
				_App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_EPSG", CStr(NewEPSG))
			End If
		End If
	End Sub

	''' <summary>
	''' One handler serves all three checkboxes and saves all three states each time. The stored
	''' flags therefore always match the boxes, whichever one changed.
	''' </summary>
	Private Sub chk_UsePartPlaces_CheckedChanged(sender As Object, e As EventArgs) Handles chk_UsePartPlaces.CheckedChanged, chk_UseRatings_Year.CheckedChanged, chk_UseCRatings.CheckedChanged
		If _IsLoading = True Then Exit Sub
		_App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_UsePartPlaces", CStr(Me.chk_UsePartPlaces.Checked))
		_App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_UseRatings_Year", CStr(Me.chk_UseRatings_Year.Checked))
		_App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_1_UseCRatings", CStr(Me.chk_UseCRatings.Checked))
	End Sub

	Private Sub txtArtengruppe_ValueChanged(Sender As Object) Handles txtArtengruppe.ValueChanged
		' Picking an ordinary or special group clears the species box. The resulting
		' txtArt_ValueChanged sees ID_Art = 0 and leaves the group unchanged, so the two handlers
		' do not loop.
		If Me.ID_Artengruppe > 0 OrElse Me.ID_SpezielleGruppe > 0 Then
			Me.txtArt.Value = CStr(0)
		End If
	End Sub

	Friend Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
		' This mirrors the group handler: a positive species ID sets the group box to "0", and the
		' resulting group event does nothing because both group IDs are then 0.
		If Me.ID_Art > 0 Then
			Me.txtArtengruppe.Value = CStr(0)
		End If
	End Sub
#End Region

End Class
End Namespace
