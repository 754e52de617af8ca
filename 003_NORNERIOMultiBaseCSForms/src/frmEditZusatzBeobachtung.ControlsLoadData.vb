' Builds the input controls for an additional observation record and fills them from the
' observation. CreateControls turns the visible field list into controls, making sure a species
' field is present. FillControlPanel then wraps each control in a top-docked panel so the
' on-screen order matches the field list. LoadData either takes category, location and flags from
' an existing record or seeds a new one with add-in specific and option defaults, then pushes each
' property into its field through SetFieldValue. ControlsCheckSum condenses category, add-in type,
' field IDs and flags into one string, and CloseCombos shuts open filter popups.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditZusatzBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "    Members"

#End Region

#Region "    Functions"

	''' <summary>
	''' löscht die Eingabe steuerelemente aus der Datenliste
	''' </summary>
	''' <remarks></remarks>
	Private Sub ClearControls()
		' Clearing before CreateControls rebuilds the list keeps controls from a previous layout
		' from being wrapped again by FillControlPanel or reached by CloseCombos.
		_Controls.Clear()

	End Sub

	''' <summary>
	''' Joins category, add-in type, the ID of each visible field whose ID is above zero (walked
	''' from last to first) and the two flags, each followed by a semicolon. For example, category
	''' 3, fields with IDs 5 then 7, negative proof set and not mapped unset give
	''' "3;&lt;add-in&gt;;7;5;1;0;". Fields with an ID of zero or less leave no trace, so layouts
	''' differing only in such fields give the same string.
	''' </summary>
	Private Function ControlsCheckSum() As String
		Dim _sb As New System.Text.StringBuilder
		Dim _Value As Integer

		_sb.Append(ID_Kategorie & ";" & AddInType & ";")

		For i = _VisibleFields.Count - 1 To 0 Step -1
			_Value = GetFieldID(_VisibleFields(i))
			If _Value > 0 Then _sb.Append(_Value & ";")
		Next

		_sb.Append(IIf(IsNegativNachweis = True, "1;", "0;"))
		_sb.Append(IIf(IsNichtKartiert = True, "1;", "0;"))

		Return _sb.ToString
	End Function


	Private Sub CreateControls()

		Dim _ctl As Object = Nothing
		Dim _ArtFound As Boolean = False


		' Matching ignores case and surrounding spaces, so " art_deutsch " also counts as a
		' species field.
		For Each _Feld As String In _VisibleFields
			If _Feld.Trim.ToUpper = "Art_Deutsch".ToUpper Then _ArtFound = True
			If _Feld.Trim.ToUpper = "Art_Wissenschaftlich".ToUpper Then _ArtFound = True
		Next

		' Guarantees a species field by inserting the German name field at index 0. This changes
		' _VisibleFields itself, so ControlsCheckSum and the numbering in FillControlPanel count
		' it as well.
		If _ArtFound = False Then
			_VisibleFields.Insert(0, "Art_Deutsch")
		End If

		ClearControls()

		' Walks the fields backwards, so _Controls holds them in reverse list order, which
		' FillControlPanel relies on. Fields for which CreateControlsEx returns Nothing get no
		' control.
		For i = _VisibleFields.Count - 1 To 0 Step -1

			_ctl = CreateControlsEx(GetFieldID(_VisibleFields(i)))
			If _ctl IsNot Nothing Then
				_Controls.Add(_ctl)
			End If

		Next
	End Sub

	Private Sub FillControlPanel()

		' Numbering starts at the field count and drops by one per control, so the last wrapper
		' gets the lowest number. When some fields made no control the numbers do not reach 1,
		' e.g. 5 fields with 4 controls give 5, 4, 3, 2.
		Dim iTAG As Integer = _VisibleFields.Count
		Dim kntrl As KryptonPanel

		PanelControls.Controls.Clear()

		For Each cntrl As Control In _Controls
			kntrl = New KryptonPanel
			With kntrl
				' With Dock Top the most recently added panel sits highest, so the first visible
				' field, whose control is added last, ends up at the top.
				.Dock = DockStyle.Top

				.Name = "ctlEingabe_" & iTAG

				' The wrapper is 4 pixels taller than the control it holds.
				.Height = cntrl.Height + 4


				.Controls.Add(cntrl)

				.TabIndex = iTAG

				.PanelBackStyle = PaletteBackStyle.ControlClient

				.Padding = New System.Windows.Forms.Padding(6, 3, 6, 3)
			End With



			PanelControls.Controls.Add(kntrl)

			iTAG -= 1

		Next

	End Sub


	''' <summary>
	''' Works in two phases. First it reconciles form state with the record, reading from an
	''' existing one or writing form state and defaults into a new one. Then it copies every record
	''' value into the fields, with NZ replacing Nothing by "" for text and by 0 for ID fields.
	''' </summary>
	Private Sub LoadData()

		Dim _det As clsDetail
		Dim pb As clsFunctions.udtParseBiberData


		' A non-blank GUID_Daten marks a saved record; its own add-in, location, category and
		' flags override what the form was opened with.
		If Beobachtung.GUID_Daten.Trim <> "" Then
			_ID_AddIn = CType(Beobachtung.ID_AddIn, clsEnums.eAddInType)

			_GUID_Ort = Beobachtung.GUID_Ort
			_ID_Kategorie = Beobachtung.ID_Kategorie
			_IsNegativNachweis = _App.NetObjects.Functions.IsNegativNachweis(_Beobachtung.ID_Art)
			_IsNichtKartiert = _App.NetObjects.Functions.IsNichtKartiert(_Beobachtung.ID_Art)
		Else

			' New record: the form's add-in, category and location are written into it.
			Beobachtung.ID_AddIn = AddInType
			Beobachtung.ID_Kategorie = ID_Kategorie
			Beobachtung.Set_GUID_Ort(GUID_Ort, False)

			Select Case AddInType
				Case clsEnums.eAddInType.Biber
					If _App.Optionen.AddInSettings.IsJahrAutomatisch = True Then
						Beobachtung.Jahr = _App.Optionen.AddInSettings.Jahr
					End If

					' A shortcut string passed at creation takes precedence over the flag-based
					' defaults below; its parsed counts, status and occupancy are copied in one
					' go.
					If Init_Data_String.Trim <> "" Then
						pb = _App.NetObjects.Functions.ParseBiberTastaturKuerzel(Init_Data_String)
						Beobachtung.SetNewAnzahl(pb.Anzahl)
						Beobachtung.AnzahlAdult = pb.Anzahl_Adult
						Beobachtung.AnzahlJuvenil = pb.Anzahl_Juvenil
						Beobachtung.ID_Besatz = pb.ID_Besatz
						Beobachtung.ID_Revierstatus = pb.ID_Revierstatus
					Else
						' Without a shortcut, territory status and occupancy follow the flags:
						' negative proof gives 2/6, not mapped gives 3/7, otherwise only status 1
						' is set and occupancy stays as it is.
						If IsNegativNachweis = True Then
							Beobachtung.ID_Revierstatus = 2
							Beobachtung.ID_Besatz = 6
						ElseIf IsNichtKartiert = True Then
							Beobachtung.ID_Revierstatus = 3
							Beobachtung.ID_Besatz = 7
						Else
							Beobachtung.ID_Revierstatus = 1
						End If

					End If

				' set aside: eAddInType has no AdInTyp_Flatform (the branch below with it): Case clsEnums.eAddInType.AdInTyp_Flatform
					' Beobachtung.ID_Nachweistyp = 7
					' Beobachtung.ID_Einheit = 4

			End Select

			If _App.Optionen.Actions.UseDefaultBeobachter = True Then
				' Each default person or origin is applied only if its GUID still exists in the
				' lookup table, so a deleted entry in the options is not written into the record;
				' observer and determiner are both checked against tblBeobachter.
				If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
												 "*",
												 "tblBeobachter",
												 "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_App.Optionen.Actions.GUID_DefaultBeobachter, _App.Database.OLEDBConnection, ",", True),
												 _App.Database.CommandTimeOut,
												 _App.Database.OLEDBTransaction,
												 True) > 0 Then

					Beobachtung.GUID_Beobachter = _App.Optionen.Actions.GUID_DefaultBeobachter.Trim

				End If
			End If
			If _App.Optionen.Actions.UseDefaultBestimmer = True Then
				If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
												 "*",
												 "tblBeobachter",
												 "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_App.Optionen.Actions.GUID_DefaultBestimmer, _App.Database.OLEDBConnection, ",", True),
												 _App.Database.CommandTimeOut,
												 _App.Database.OLEDBTransaction,
												 True) > 0 Then

					Beobachtung.GUID_Bestimmer = _App.Optionen.Actions.GUID_DefaultBestimmer.Trim

				End If
			End If
			If _App.Optionen.Actions.UseDefaultHerkunft = True Then
				If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
												 "*",
												 "tblHerkunft",
												 "GUID_Herkunft=" & clsGlobalFunctions.FormatGUID(_App.Optionen.Actions.GUID_DefaultHerkunft, _App.Database.OLEDBConnection, ",", True),
												 _App.Database.CommandTimeOut,
												 _App.Database.OLEDBTransaction,
												 True) > 0 Then

					Beobachtung.GUID_Herkunft = _App.Optionen.Actions.GUID_DefaultHerkunft.Trim

				End If
			End If
			If _App.Optionen.Actions.UseDefaultQuelle = True Then
				' Source and service flag defaults are applied without any lookup check.
				Beobachtung.Quelle = _App.Optionen.Actions.DefaultQuelle.Trim
			End If
			If _App.Optionen.Actions.UseDefaultFlagService = True Then
				Beobachtung.Flag_Service = _App.Optionen.Actions.DefaultFlagService
			End If

		End If

		SetFieldValue(eFields.Anzahl_Min, NZ(Beobachtung.AnzahlMin, ""))
		SetFieldValue(eFields.Anzahl_Max, NZ(Beobachtung.AnzahlMax, ""))
		SetFieldValue(eFields.GenauigkeitAnzahl, NZ(Beobachtung.ID_GenauigkeitAnzahl, 0))
		SetFieldValue(eFields.Anzahl_Adult, NZ(Beobachtung.AnzahlAdult, ""))
		SetFieldValue(eFields.Anzahl_Geschaetzt_Adult, NZ(Beobachtung.AnzahlGeschAdult, ""))
		SetFieldValue(eFields.Anzahl_Geschaetzt_Gesamt, NZ(Beobachtung.AnzahlGeschGesamt, ""))
		SetFieldValue(eFields.Anzahl_Geschaetzt_Juvenil, NZ(Beobachtung.AnzahlGeschJuvenil, ""))
		SetFieldValue(eFields.Anzahl_Juvenil, NZ(Beobachtung.AnzahlJuvenil, ""))
		SetFieldValue(eFields.Anzahl_Maennlich, NZ(Beobachtung.AnzahlMaennlich, ""))
		SetFieldValue(eFields.Anzahl_Totfunde_Adult, NZ(Beobachtung.AnzahlTFAdult, ""))
		SetFieldValue(eFields.Anzahl_Totfunde_Juvenil, NZ(Beobachtung.AnzahlTFJuvenil, ""))
		SetFieldValue(eFields.Anzahl_Weiblich, NZ(Beobachtung.AnzahlWeiblich, ""))
		SetFieldValue(eFields.Anzahl_Wiederfunde_Maennlich, NZ(Beobachtung.AnzahlWFMaennl, ""))
		SetFieldValue(eFields.Anzahl_Wiederfunde_Weiblich, NZ(Beobachtung.AnzahlWFWeibl, ""))

		' Species IDs that mark negative proof or not mapped are replaced in the field by the
		' separately stored actual species.
		If _App.NetObjects.Functions.IsNegativNachweis(_Beobachtung.ID_Art) = True Then
			SetFieldValue(eFields.Art, NZ(Beobachtung.ID_Art_Negativnachweis, 0))
		ElseIf _App.NetObjects.Functions.IsNichtKartiert(_Beobachtung.ID_Art) = True Then
			SetFieldValue(eFields.Art, NZ(Beobachtung.ID_Art_NichtKartiert, 0))
		Else
			SetFieldValue(eFields.Art, NZ(Beobachtung.ID_Art, 0))
		End If
		SetFieldValue(eFields.Bemerkung, NZ(Beobachtung.Bemerkung, ""))
		SetFieldValue(eFields.Quelle, NZ(Beobachtung.Quelle, ""))
		SetFieldValue(eFields.Beobachter, NZ(Beobachtung.GUID_Beobachter, ""))
		SetFieldValue(eFields.Besatz, NZ(Beobachtung.ID_Besatz, 0))
		SetFieldValue(eFields.Bestimmer, NZ(Beobachtung.GUID_Bestimmer, ""))

		' A full date fills both fields, the year field as month/year without padding, e.g. 7
		' March 2021 gives "07.03.2021" and "3/2021".
		If Beobachtung.Datum.HasValue = True Then
			SetFieldValue(eFields.Datum, NZ(Beobachtung.Datum.Value.ToString("dd.MM.yyyy"), ""))
			SetFieldValue(eFields.Jahr, Beobachtung.Datum.Value.Month & "/" & Beobachtung.Datum.Value.Year)
		Else
			SetFieldValue(eFields.Datum, "")
			SetFieldValue(eFields.Jahr, "")
			' Without a date, month 0 counts as unknown, so month 0 with year 2020 shows "2020"
			' while month 4 shows "4/2020"; a month without a year shows nothing.
			If Beobachtung.Monat.HasValue = True And Beobachtung.Jahr.HasValue = True Then
				If Beobachtung.Monat.Value > 0 Then
					SetFieldValue(eFields.Jahr, Beobachtung.Monat.Value & "/" & Beobachtung.Jahr.Value)
				Else
					SetFieldValue(eFields.Jahr, Beobachtung.Jahr.Value)
				End If
			ElseIf Beobachtung.Jahr.HasValue = True Then
				SetFieldValue(eFields.Jahr, Beobachtung.Jahr.Value)
			End If
		End If


		SetFieldValue(eFields.Daumenlaenge, NZ(Beobachtung.LenDaumen, ""))
		SetFieldValue(eFields.Details, NZ(Beobachtung.AnzahlDetails, ""))
		SetFieldValue(eFields.Einheit, NZ(Beobachtung.ID_Einheit, 0))
		SetFieldValue(eFields.FundTyp, NZ(Beobachtung.ID_FundTyp, 0))
		SetFieldValue(eFields.Flag_Aggregiert, NZ(Beobachtung.Flag_Aggregiert, 0))
		SetFieldValue(eFields.Habitat, NZ(Beobachtung.ID_Habitat, 0))
		SetFieldValue(eFields.Laenge_5_Finger, NZ(Beobachtung.Len5Finger, ""))
		SetFieldValue(eFields.Masse, NZ(Beobachtung.Masse, ""))
		SetFieldValue(eFields.Material, NZ(Beobachtung.ID_Material, 0))
		SetFieldValue(eFields.Qualitaet, NZ(Beobachtung.ID_Qualitaet, 0))
		SetFieldValue(eFields.Quartiertyp, NZ(Beobachtung.ID_Quartiertyp, 0))
		SetFieldValue(eFields.Reproduktion, NZ(Beobachtung.ID_Reproduktion, 0))
		SetFieldValue(eFields.Nachweistyp, NZ(Beobachtung.ID_Nachweistyp, 0))
		SetFieldValue(eFields.Verhalten, NZ(Beobachtung.ID_Verhalten, 0))
		SetFieldValue(eFields.Herkunft, NZ(Beobachtung.GUID_Herkunft, ""))
		SetFieldValue(eFields.Revierstatus, NZ(Beobachtung.ID_Revierstatus, 0))
		SetFieldValue(eFields.Ringnummer, NZ(Beobachtung.Ringnummer, ""))
		SetFieldValue(eFields.Unterarmlaenge, NZ(Beobachtung.LenUnterarm, ""))
		SetFieldValue(eFields.WeitereBeobachter, NZ(Beobachtung.Zusatz_WeitereBeobachter, ""))

		' For the Fledermaus and Haselmaus add-ins the details with IDs 55 to 63 are copied into
		' their fields. A missing detail leaves its field untouched, except 56 and 59.
		Select Case AddInType
			Case clsEnums.eAddInType.Fledermaus, clsEnums.eAddInType.Haselmaus
				_det = Beobachtung.Details.ItemByIDUF(55)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_55, _det.Wert)
				End If
				_det = Beobachtung.Details.ItemByIDUF(56)
				If _det IsNot Nothing Then
					' Detail 56 becomes a tri-state: "ja", "true", "1" or "wahr" in any case give
					' "1", any other stored value gives "0", and a missing detail gives "-1".
					Select Case _det.Wert.Trim.ToLower
						Case "ja", "true", "1", "wahr"
							SetFieldValue(eFields.UF_56, "1")
						Case Else
							SetFieldValue(eFields.UF_56, "0")
					End Select
				Else
					SetFieldValue(eFields.UF_56, "-1")
				End If

				_det = Beobachtung.Details.ItemByIDUF(57)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_57, _det.Wert)
				End If
				_det = Beobachtung.Details.ItemByIDUF(58)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_58, _det.Wert)
				End If
				_det = Beobachtung.Details.ItemByIDUF(59)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_59, _det.Wert)
				Else
					' A missing detail 59 is shown as "0" rather than left as is.
					SetFieldValue(eFields.UF_59, "0")
				End If
				_det = Beobachtung.Details.ItemByIDUF(60)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_60, _det.Wert)
				End If
				_det = Beobachtung.Details.ItemByIDUF(61)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_61, _det.Wert)
				End If
				_det = Beobachtung.Details.ItemByIDUF(62)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_62, _det.Wert)
				End If
				_det = Beobachtung.Details.ItemByIDUF(63)
				If _det IsNot Nothing Then
					SetFieldValue(eFields.UF_63, _det.Wert)
				End If

		End Select
		' In copy mode the controls keep the values loaded above while the link to the source
		' record is dropped. The source GUID is saved first, then GUID and record field are
		' cleared. The add-in, category and location are set again on Beobachtung, which records
		' the source GUID as GUID_Daten_Original.
		If CopyData = True Then
			Dim strTMP As String


			strTMP = _GUID_Daten
			_GUID_Daten = ""
			_Beobachtung = Nothing
			Beobachtung.ID_AddIn = AddInType
			Beobachtung.ID_Kategorie = ID_Kategorie
			Beobachtung.Set_GUID_Ort(GUID_Ort, False)
			Beobachtung.GUID_Daten_Original = strTMP
		End If

	End Sub


	''' <summary>
	''' Only controls held directly in _Controls are checked, not controls nested inside them; each
	''' FilterTextBox among them gets ClosePopup(False).
	''' </summary>
	Public Sub CloseCombos()
		For Each _ctl As Control In _Controls
			If TypeOf (_ctl) Is NORNERIO.Standard.Controls.FilterTextBox Then
				CType(_ctl, NORNERIO.Standard.Controls.FilterTextBox).ClosePopup(False)
			End If
		Next
	End Sub

#End Region

End Class
