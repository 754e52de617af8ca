' Manages a user control for a group of observations: grid display settings, focus, carrying field
' values over into new records, colouring the input fields, moving between groups and checking the
' input before it is stored. Most methods read switches from Optionen and read or write the record
' held in _BeobachtungGroupBasis (also reached as BeobachtungGroupBasis).
' WritePreserveDataToRegistry and LoadPreserveDataFromRegistry exchange values through
' Optionen.NewDataPreserveFields. RefreshBackColors marks the same preserve switches as field
' borders. Navigate uses the _NavigationInProgress flag to refuse nested calls. CanStore checks
' what the controls show against the stored record and collects German messages for the user.
Imports NORNERIO.Standard.Controls
Imports DevExpress.XtraEditors
Imports Syncfusion.Grouping

Partial Public Class Gruppenbeobachtung
	Inherits System.Windows.Forms.UserControl

#Region "private Methods"
	''' <summary>
	''' Copies display preferences into the grid. Colours and grid lines come from
	''' Optionen.AppSettings, while item size and font come from _App.Optionen.ViewSettings. Both
	''' scrollbars are switched on and enabled regardless of any setting.
	''' </summary>
	Private Sub SetGridOptions()
		With Me.GridGroupingControl
			.IsUseAlternatingRowColor = Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = Optionen.AppSettings.IsShowGridLines
			.TableControl.HScroll = True
			.TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
			.TableControl.VScroll = True
			.TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
		End With
	End Sub
#End Region

#Region "Public Methods"
	''' <summary>
	''' True puts the cursor into the date field; False focuses the control itself and leaves focus
	''' among its children to WinForms.
	''' </summary>
	Public Sub SetFocus(ByVal SetFocusToDatum As Boolean)
		If SetFocusToDatum Then
			txtDatum.Focus()
		Else
			Focus()
		End If
	End Sub

	''' <summary>
	''' Does nothing while no record is loaded. StoreData runs first, with False and an empty
	''' string, so whatever it changes on BeobachtungGroupBasis is done before the object goes to
	''' the registry writer. Reversing the two calls would write the object as it was before
	''' StoreData.
	''' </summary>
	Public Sub WritePreserveDataToRegistry()
		If BeobachtungGroupBasis Is Nothing Then Exit Sub

		StoreData(False, "")

		Application.NetObjects.Functions.WritePreserveDataToRegistry(BeobachtungGroupBasis)
	End Sub
#End Region

#Region "private Methods"
	''' <summary>
	''' Fills _BeobachtungGroupBasis from the string values in Optionen.NewDataPreserveFields.Data,
	''' which are indexed by eDataField. Each block is gated by its IsPreserve switch, and some also
	''' by whether the field is shown. The record object must already exist, since nothing here
	''' checks it for Nothing. Values that fail a numeric or date test are cleared or left
	''' unchanged, never converted.
	''' </summary>
	Private Sub LoadPreserveDataFromRegistry()

#Region "suggestive Daten"
		' The date block has three outcomes: a real date, a stored date equal to the sentinel
		' text, or text that is not a date. In both of the last two cases Datum becomes Nothing
		' and the month/year text is used instead.
		If Optionen.NewDataPreserveFields.IsPreserveDatum Then
			Dim strDatum As String = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.Datum)
			Dim strMonatJahr As String = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.MonatJahr)
			If IsDate(strDatum) Then
				' The sentinel text counts as no date. Unlike the non-date branch, an empty
				' month/year text here leaves Monat and Jahr unchanged.
				If strDatum = "01.01.0001 00:00:00" Then
					_BeobachtungGroupBasis.Datum = Nothing
					If strMonatJahr <> "" Then _BeobachtungGroupBasis.SetMonatJahrFromText(strMonatJahr)
				Else
					_BeobachtungGroupBasis.Datum = CDate(strDatum)
				End If
			Else
				' Example: if both strDatum and strMonatJahr are "", Datum, Monat and Jahr all end
				' up Nothing.
				_BeobachtungGroupBasis.Datum = Nothing
				If strMonatJahr <> "" Then
					_BeobachtungGroupBasis.SetMonatJahrFromText(strMonatJahr)
				Else
					_BeobachtungGroupBasis.Monat = Nothing
					_BeobachtungGroupBasis.Jahr = Nothing
				End If
			End If
			' The accuracy ID is only overwritten when the stored text is numeric; otherwise the
			' record keeps its current value.
			If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Datum)) Then _
				_BeobachtungGroupBasis.ID_GenauigkeitDatum = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Datum)
		End If


		' The observer is restored whenever its preserve switch is on, whether or not the field is
		' required.
		If Optionen.NewDataPreserveFields.IsPreserveBeobachter Then _BeobachtungGroupBasis.GUID_Beobachter = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.GUID_Beobachter)

		If Optionen.ViewControlSettingsGroup.IsWeitereBeobachter Then
			If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter Then _BeobachtungGroupBasis.Zusatz_WeitereBeobachter = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.WeitereBeobachter)
		End If
		' A field is restored if it is shown or if it is required, so a required field is filled
		' even when it is hidden. IsWithData is reused in the same way for Herkunft below.
		Dim IsWithData As Boolean = Optionen.ViewControlSettingsGroup.IsQuelle
		If Optionen.RequiredFields.Quelle Then IsWithData = True
		If IsWithData Then
			If Optionen.NewDataPreserveFields.IsPreserveQuelle Then _BeobachtungGroupBasis.Quelle = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.Quelle)
		End If

		IsWithData = Optionen.ViewControlSettingsGroup.IsHerkunft
		If Optionen.RequiredFields.Herkunft Then IsWithData = True
		If IsWithData Then
			If Optionen.NewDataPreserveFields.IsPreserveHerkunft Then _BeobachtungGroupBasis.GUID_Herkunft = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.GUID_Herkunft)
		End If

		If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
			Dim GUID_Ort_preserve As String = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.GUID_Ort)
			Dim IsJustErfasst As String = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.Flag_Basisort)

			' An empty flag becomes "0" because CBool throws on an empty string, while CBool("0")
			' gives False.
			If IsJustErfasst = "" Then IsJustErfasst = "0"
			' An empty preserved place GUID clears the place link with ("", False) instead of
			' keeping whatever link the record had.
			If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort_preserve) Then
				_BeobachtungGroupBasis.Set_GUID_Ort(GUID_Ort_preserve, CBool(IsJustErfasst))
			Else
				_BeobachtungGroupBasis.Set_GUID_Ort("", False)
			End If

			' Coordinates, tolerance and height are only restored when there is no place GUID or
			' the place flag is set. For a non-empty GUID with flag "0" the record's own location
			' values stay untouched.
			If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort_preserve) OrElse CBool(IsJustErfasst) Then

				Dim yWGS84 As String = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.yWGS84)
				Dim xWGS84 As String = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.xWGS84)
				Dim ID_Toleranz As String = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.ID_Toleranz)

				' Both coordinates must be numeric; they are parsed with CDbl_DE. With a numeric
				' tolerance, 4326 and the tolerance (cast to eToleranz) are passed, and
				' ID_Toleranz is stored as well. Without one, Nothing is passed as the third
				' argument and ID_Toleranz is not touched.
				If Standard.BaseClasses.clsGlobalFunctions.IsNumber(yWGS84) AndAlso Standard.BaseClasses.clsGlobalFunctions.IsNumber(xWGS84) Then
					If Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID_Toleranz) Then
						_BeobachtungGroupBasis.SetNewFundpunkt(Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(yWGS84), Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(xWGS84), 4326, CType(CInt(ID_Toleranz), BaseClasses.clsEnums.eToleranz))
						_BeobachtungGroupBasis.ID_Toleranz = CInt(ID_Toleranz)
					Else
						_BeobachtungGroupBasis.SetNewFundpunkt(Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(yWGS84), Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(xWGS84), Nothing)
					End If
				End If

				' Height is only read when the height field is shown (ViewControlSettings, not
				' ViewControlSettingsGroup). Otherwise Hoehe stays "" and fails IsNumber, so a
				' hidden height field sets the record's height to Nothing.
				Dim Hoehe As String = ""
				If Optionen.ViewControlSettings.IsHoehe Then Hoehe = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.Hoehe)
				If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Hoehe) Then
					_BeobachtungGroupBasis.Hoehe = CInt(Hoehe)
				Else
					_BeobachtungGroupBasis.Hoehe = Nothing
				End If
			End If
		End If

		' This check relies on GUID_Ort and Flag_Basisort as the place block above has just set
		' them, so it must run after that block. The place name is only restored when no place is
		' linked or the flag is set.
		If Optionen.NewDataPreserveFields.IsPreserveOrtsbezeichnung Then
			If Standard.Components.clsGlobalFunctions.GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) OrElse _BeobachtungGroupBasis.Flag_Basisort Then _
				_BeobachtungGroupBasis.Ortsbezeichnung = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.Ortsbezeichnung)
		End If


		' Region uses the same place guard as the place name, plus the visibility switch for the
		' field.
		If Optionen.ViewControlSettingsGroup.IsRegion Then
			If Optionen.NewDataPreserveFields.IsPreserveRegion Then
				If Standard.Components.clsGlobalFunctions.GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) OrElse _BeobachtungGroupBasis.Flag_Basisort Then _
					_BeobachtungGroupBasis.Region = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.Region)
			End If
		End If

		' Biotope follows the same pattern as Region: it must be shown, preserved, and either
		' unlinked from a place or flagged.
		If Optionen.ViewControlSettingsGroup.IsBiotop Then
			If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
				If Standard.Components.clsGlobalFunctions.GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) OrElse _BeobachtungGroupBasis.Flag_Basisort Then _
					_BeobachtungGroupBasis.Biotop = Optionen.NewDataPreserveFields.Data(BaseClasses.clsNewDataPreserveFields.eDataField.Biotop)
			End If
		End If
#End Region

	End Sub
#End Region

#Region "private Methods"
	''' <summary>
	''' Applies three independent colour layers: fill colour for required fields, the colour for the
	''' focused field, and a border colour for preserved fields. It reads the current options each
	''' time, so it can be called again after the settings change.
	''' </summary>
	Public Sub RefreshBackColors()
		Dim IsShowRequired As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
		Dim IsShowActive As Boolean = Optionen.ViewSettings.IsMarkActiveControl

		Dim RequiredColor As Color = _App.System.EingabeRequiredFieldColor
		Dim ActivColor As Color = _App.System.EingabeActiveFieldColor
		Dim PreserveColor As Color = _App.System.EingabePreserveFieldColor

		' Fields that are not marked required are reset to white, so turning marking off also
		' clears earlier colouring.
		If IsShowRequired And Optionen.RequiredFields.Beobachter Then
			txtBeobachter.TextBackColor = RequiredColor
		Else
			txtBeobachter.TextBackColor = Color.White
		End If
		If IsShowRequired And Optionen.RequiredFields.Herkunft Then
			txtHerkunft.TextBackColor = RequiredColor
		Else
			txtHerkunft.TextBackColor = Color.White
		End If
		' The year requirement colours txtMonat, the field whose combined month/year text CanStore
		' parses into Monat and Jahr.
		If IsShowRequired And Optionen.RequiredFields.Jahr Then
			txtMonat.TextBackColor = RequiredColor
		Else
			txtMonat.TextBackColor = Color.White
		End If
		If IsShowRequired And Optionen.RequiredFields.Ortsbezeichnung Then
			txtOrtsbezeichnung.TextBackColor = RequiredColor
		Else
			txtOrtsbezeichnung.TextBackColor = Color.White
		End If
		If IsShowRequired And Optionen.RequiredFields.Quelle Then
			txtQuelle.TextBackColor = RequiredColor
		Else
			txtQuelle.TextBackColor = Color.White
		End If
		If IsShowRequired And Optionen.RequiredFields.Toleranz Then
			txtToleranz.TextBackColor = RequiredColor
		Else
			txtToleranz.TextBackColor = Color.White
		End If

		If IsShowRequired And Optionen.RequiredFields.Datum Then
			txtDatum.TextBackColor = RequiredColor
		Else
			txtDatum.TextBackColor = Color.White
		End If

		If IsShowRequired And Optionen.RequiredFields.Herausgabe Then
			txtHerausgabe.TextBackColor = RequiredColor
		Else
			txtHerausgabe.TextBackColor = Color.White
		End If

		If IsShowRequired And Optionen.RequiredFields.Verwendung Then
			txtVerwendung.TextBackColor = RequiredColor
		Else
			txtVerwendung.TextBackColor = Color.White
		End If

		' One coordinate requirement colours both the X and Y fields.
		If IsShowRequired And Optionen.RequiredFields.Koordinaten Then
			txtX.TextBackColor = RequiredColor
			txtY.TextBackColor = RequiredColor
		Else
			txtX.TextBackColor = Color.White
			txtY.TextBackColor = Color.White
		End If


		' Every listed field gets the active colour. IsShowActive only decides whether the control
		' uses it.
		txtDatum.IsShowActiveBackColor = IsShowActive
		txtDatum.TextActiveBackColor = ActivColor

		txtBeobachter.IsShowActiveBackColor = IsShowActive
		txtBeobachter.TextActiveBackColor = ActivColor

		txtWeitereBeobachter.IsShowActiveBackColor = IsShowActive
		txtWeitereBeobachter.TextActiveBackColor = ActivColor

		txtGenauigkeitDatum.IsShowActiveBackColor = IsShowActive
		txtGenauigkeitDatum.TextActiveBackColor = ActivColor

		txtBiotop.IsShowActiveBackColor = IsShowActive
		txtBiotop.TextActiveBackColor = ActivColor

		txtHerkunft.IsShowActiveBackColor = IsShowActive
		txtHerkunft.TextActiveBackColor = ActivColor

		txtHoehe.IsShowActiveBackColor = IsShowActive
		txtHoehe.TextActiveBackColor = ActivColor

		txtMonat.IsShowActiveBackColor = IsShowActive
		txtMonat.TextActiveBackColor = ActivColor

		txtOrtsbezeichnung.IsShowActiveBackColor = IsShowActive
		txtOrtsbezeichnung.TextActiveBackColor = ActivColor

		txtQuelle.IsShowActiveBackColor = IsShowActive
		txtQuelle.TextActiveBackColor = ActivColor

		txtRegion.IsShowActiveBackColor = IsShowActive
		txtRegion.TextActiveBackColor = ActivColor

		txtToleranz.IsShowActiveBackColor = IsShowActive
		txtToleranz.TextActiveBackColor = ActivColor

		txtMonat.IsShowActiveBackColor = IsShowActive
		txtMonat.TextActiveBackColor = ActivColor

		txtMTB.IsShowActiveBackColor = IsShowActive
		txtMTB.TextActiveBackColor = ActivColor

		txtX.IsShowActiveBackColor = IsShowActive
		txtX.TextActiveBackColor = ActivColor
		txtY.IsShowActiveBackColor = IsShowActive
		txtY.TextActiveBackColor = ActivColor

		txtLAEA.IsShowActiveBackColor = IsShowActive
		txtLAEA.TextActiveBackColor = ActivColor


		' The border colours mirror the IsPreserve switches that LoadPreserveDataFromRegistry
		' reads. Assigning Nothing to a Color gives Color.Empty, which removes the marking. The
		' date switch covers the date, month/year and accuracy fields together.
		If Optionen.NewDataPreserveFields.IsPreserveDatum Then
			txtDatum.TextBorderColor = PreserveColor
			txtMonat.TextBorderColor = PreserveColor
			txtGenauigkeitDatum.TextBorderColor = PreserveColor
		Else
			txtDatum.TextBorderColor = Nothing
			txtMonat.TextBorderColor = Nothing
			txtGenauigkeitDatum.TextBorderColor = Nothing
		End If

		If Optionen.NewDataPreserveFields.IsPreserveBeobachter Then
			txtBeobachter.TextBorderColor = PreserveColor
		Else
			txtBeobachter.TextBorderColor = Nothing
		End If


		If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter Then
			txtWeitereBeobachter.TextBorderColor = PreserveColor
		Else
			txtWeitereBeobachter.TextBorderColor = Nothing
		End If

		If Optionen.NewDataPreserveFields.IsPreserveQuelle Then
			txtQuelle.TextBorderColor = PreserveColor
		Else
			txtQuelle.TextBorderColor = Nothing
		End If

		If Optionen.NewDataPreserveFields.IsPreserveHerkunft Then
			txtHerkunft.TextBorderColor = PreserveColor
		Else
			txtHerkunft.TextBorderColor = Nothing
		End If

		' One switch for location data marks all eight location-related fields, matching the
		' single IsPreserveOrtsdaten block in LoadPreserveDataFromRegistry.
		If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
			txtX.TextBorderColor = PreserveColor
			txtY.TextBorderColor = PreserveColor
			txtMTB.TextBorderColor = PreserveColor
			txtLAEA.TextBorderColor = PreserveColor
			txtToleranz.TextBorderColor = PreserveColor
			txtHoehe.TextBorderColor = PreserveColor
			txtShapeInfo.TextBorderColor = PreserveColor
			txtSynonymeNummer.TextBorderColor = PreserveColor
		Else
			txtX.TextBorderColor = Nothing
			txtY.TextBorderColor = Nothing
			txtMTB.TextBorderColor = Nothing
			txtLAEA.TextBorderColor = Nothing
			txtToleranz.TextBorderColor = Nothing
			txtHoehe.TextBorderColor = Nothing
			txtShapeInfo.TextBorderColor = Nothing
			txtSynonymeNummer.TextBorderColor = Nothing
		End If

		If Optionen.NewDataPreserveFields.IsPreserveOrtsbezeichnung Then
			txtOrtsbezeichnung.TextBorderColor = PreserveColor
		Else
			txtOrtsbezeichnung.TextBorderColor = Nothing
		End If
		If Optionen.NewDataPreserveFields.IsPreserveRegion Then
			txtRegion.TextBorderColor = PreserveColor
		Else
			txtRegion.TextBorderColor = Nothing
		End If

		If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
			txtBiotop.TextBorderColor = PreserveColor
		Else
			txtBiotop.TextBorderColor = Nothing
		End If
	End Sub

	''' <summary>
	''' Moves to another group by assigning GUID_Group from the Functions lookups. It returns False
	''' without doing anything during a navigation or a load, or when a Navigating handler sets the
	''' ByRef cancel. Otherwise it returns True, even if the lookup found no other group.
	''' </summary>
	Public Function Navigate(ByVal Direction As BaseClasses.clsEnums.eNavigation, ByVal IsExcludeAddIn As Boolean) As Boolean
		Dim cancel As Boolean = False
		Dim ret As Boolean

		If NavigationInProgress Then Return False
		If LoadInProgress Then Return False

		RaiseEvent Navigating(cancel)
		If cancel Then Return False

		' The flag is set around the assignment, so a call to Navigate caused by setting
		' GUID_Group returns False at the guard above.
		_NavigationInProgress = True
		Select Case Direction
			Case BaseClasses.clsEnums.eNavigation.FirstItem
				GUID_Group = Functions.GetGUID_Group_First(_App, IsExcludeAddIn)
			Case BaseClasses.clsEnums.eNavigation.PrevItem
				' With no record loaded there is no current group to step from, so previous and
				' next both fall back to the first group.
				If _BeobachtungGroupBasis Is Nothing Then
					GUID_Group = Functions.GetGUID_Group_First(_App, IsExcludeAddIn)
				Else
					GUID_Group = Functions.GetGUID_Group_Prev(_App, _BeobachtungGroupBasis.GUID_Group, IsExcludeAddIn)
				End If
			Case BaseClasses.clsEnums.eNavigation.NextItem
				If _BeobachtungGroupBasis Is Nothing Then
					GUID_Group = Functions.GetGUID_Group_First(_App, IsExcludeAddIn)
				Else
					GUID_Group = Functions.GetGUID_Group_Next(_App, _BeobachtungGroupBasis.GUID_Group, IsExcludeAddIn)
				End If
			Case BaseClasses.clsEnums.eNavigation.LastItem
				GUID_Group = Functions.GetGUID_Group_Last(_App, IsExcludeAddIn)
		End Select
		_NavigationInProgress = False

		' After navigation the cursor is always placed in the date field, ready for input.
		txtDatum.Focus()
		ret = True

		Return ret
	End Function

	''' <summary>
	''' Checks the values in the controls, not in the record, against the required-field and date
	''' rules. Every failed rule adds a message and the method carries on, so the caller receives
	''' all problems at once. Errors is ByRef and is created when the caller passes Nothing. The
	''' result is False if any rule failed.
	''' </summary>
	Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean
		Dim Result As Boolean = True

		If Errors Is Nothing Then Errors = New List(Of String)

		Dim Jahr As Integer, Monat As Integer
		' Month and year are parsed once from the month/year text and used by all later checks.
		' Both start at 0, and 0 means the part is missing.
		BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(txtMonat.Value.Trim, Monat, Jahr)
#Region "Datum"
		' Both date checks are evaluated, so one date can add two messages. The sentinel text
		' skips only the future check.
		If IsDate(txtDatum.Value) Then
			If txtDatum.Value.ToString <> "01.01.0001 00:00:00" Then
				If CDate(txtDatum.Value) > Now Then
					Errors.Add("Das Erfassungsdatum darf nicht in der Zukunft liegen.")
					Result = False
				End If
			End If
			If CDate(txtDatum.Value).Year < 1753 Then
				Errors.Add("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
				Result = False
			End If
		End If

		' An empty accuracy value becomes 0, which matches no case, so no accuracy rule applies.
		' The case groups differ only in what they demand: 297 forbids a date and a month; 294 and
		' 296 forbid a date and a month but require a year; 293 and 295 forbid a date but require
		' both month and year; 288 to 292 require a concrete date. Example: with 293, no date and
		' a text that yields Monat = 0, the month-and-year message is added.
		Select Case CInt(Standard.Components.clsGlobalFunctions.NZ(txtGenauigkeitDatum.Value, 0))
			Case 297
				If IsDate(txtDatum.Value) Then
					Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
					Result = False
				Else
					If Monat > 0 Then
						Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt keine Monatsangaben zu.")
						Result = False
					End If
				End If

			Case 294, 296
				If IsDate(txtDatum.Value) Then
					Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
					Result = False
				Else
					If Monat > 0 Then
						Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt keine Monatsangabe zu.")
						Result = False
					ElseIf Jahr = 0 Then
						Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben kein Jahr angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines Jahres.")
						Result = False
					End If
				End If

			Case 293, 295
				If IsDate(txtDatum.Value) Then
					Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
					Result = False
				Else
					If Monat = 0 Or Jahr = 0 Then
						Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben keinen Monat oder kein Jahr angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines Monats und eines Jahres.")
						Result = False
					End If
				End If

			Case 288, 289, 290, 291, 292
				If Not IsDate(txtDatum.Value) Then
					Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben kein Datum angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines konkreten Datums.")
					Result = False
				End If

		End Select
#End Region
#Region "Beobachter"
		' Applies a pattern shared by the required-field checks below. The field must be empty,
		' and either GUID_Daten is blank or the stored value is not empty. A record with a
		' GUID_Daten whose stored value was already empty therefore passes with an empty field,
		' and can be saved without filling it in.
		If Optionen.RequiredFields.Beobachter Then
			If Standard.Components.clsGlobalFunctions.GUID_Equal(txtBeobachter.Value.Trim, System.Guid.Empty.ToString) And (_BeobachtungGroupBasis.GUID_Daten.Trim = "" Or _BeobachtungGroupBasis.GUID_Beobachter <> "") Then
				Errors.Add("Bitte geben Sie einen Beobachter an.")
				Result = False
			End If
		End If
#End Region
#Region "Datum"
		' A missing date fails when GUID_Daten is blank or the stored record has a date. A record
		' whose stored Datum has no value passes.
		If Optionen.RequiredFields.Datum Then
			If Not IsDate(txtDatum.Value) Then
				If _BeobachtungGroupBasis.GUID_Daten.Trim = "" Then
					Errors.Add("Bitte geben Sie ein Datum an.")
					Result = False
				ElseIf _BeobachtungGroupBasis.Datum.HasValue Then
					Errors.Add("Bitte geben Sie ein Datum an.")
					Result = False
				End If
			End If
		End If
#End Region
#Region "Herkunft"
		If Optionen.RequiredFields.Herkunft Then
			' Same pattern as the observer check: an empty-GUID origin fails unless GUID_Daten is
			' set and the stored origin is also empty.
			If Standard.Components.clsGlobalFunctions.GUID_Equal(txtHerkunft.Value.Trim, System.Guid.Empty.ToString) And (_BeobachtungGroupBasis.GUID_Daten.Trim = "" Or _BeobachtungGroupBasis.GUID_Herkunft <> "") Then
				Errors.Add("Bitte geben Sie eine Herkunft an.")
				Result = False
			End If
		End If
#End Region
#Region "Jahr"
		If Optionen.RequiredFields.Jahr Then
			' Fails only when no year was parsed, and either GUID_Daten is blank or the stored
			' year differs from the 0 parsed from the field.
			If (_BeobachtungGroupBasis.GUID_Daten.Trim = "" Or _BeobachtungGroupBasis.Jahr <> Jahr) And Jahr = 0 Then
				Errors.Add("Bitte geben Sie ein Jahr an.")
				Result = False
			End If
		End If
#End Region
#Region "Koordinaten"
		If Optionen.RequiredFields.Koordinaten Then
			' The location fails when _Fundpunkt has no coordinates, unless GUID_Daten is set and
			' the stored coordinates match the point. Values are rounded to 4 decimals before
			' comparing; for example 8.12341 and 8.12344 both round to 8.1234 and count as equal.
			If Not _Fundpunkt.HasCoordinates And
			(_BeobachtungGroupBasis.GUID_Daten.Trim = "" Or
			Math.Round(_BeobachtungGroupBasis.xWGS84, 4) <> Math.Round(_Fundpunkt.X, 4) Or
			Math.Round(_BeobachtungGroupBasis.yWGS84, 4) <> Math.Round(_Fundpunkt.Y, 4)) Then
				Errors.Add("Bitte geben Sie einen Fundpunkt an.")
				Result = False
			End If
		End If
#End Region
#Region "Ortsbezeichnung"
		If Optionen.RequiredFields.Ortsbezeichnung Then
			' The place name is trimmed before the empty test and before it is compared with the
			' stored name.
			If txtOrtsbezeichnung.Value.Trim = "" And (_BeobachtungGroupBasis.GUID_Daten.Trim = "" Or _BeobachtungGroupBasis.Ortsbezeichnung <> txtOrtsbezeichnung.Value.Trim) Then
				Errors.Add("Bitte geben Sie eine Ortsbezeichnung an.")
				Result = False
			End If
		End If
#End Region
#Region "Quelle"
		If Optionen.RequiredFields.Quelle Then
			' A source that is only blanks counts as empty; an existing record passes only if its
			' stored source equals the trimmed field text.
			If txtQuelle.Value.Trim = "" And (_BeobachtungGroupBasis.GUID_Daten.Trim = "" Or _BeobachtungGroupBasis.Quelle <> txtQuelle.Value.Trim) Then
				Errors.Add("Bitte geben Sie eine Quelle an.")
				Result = False
			End If
		End If
#End Region
#Region "Toleranz"
		If Optionen.RequiredFields.Toleranz Then
			' Both "" and "0" count as no tolerance. Val("") is 0, so an empty field is compared
			' with a stored ID_Toleranz of 0; the check passes only when GUID_Daten is set and
			' that stored value is 0.
			If (txtToleranz.Value.Trim = "" Or txtToleranz.Value.Trim = "0") And (_BeobachtungGroupBasis.GUID_Daten.Trim = "" Or _BeobachtungGroupBasis.ID_Toleranz <> CInt(Val(txtToleranz.Value))) Then
				Errors.Add("Bitte geben Sie eine Toleranz an.")
				Result = False
			End If
		End If
#End Region
		' False if any rule above failed; the messages stay in Errors for the caller.
		Return Result
	End Function
#End Region

End Class
