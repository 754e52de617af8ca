' Loads an observation into the group-observation edit form and copies its values into the form's
' controls. LoadData first settles which clsBeobachtung _Beobachtung holds. For an existing record
' that is the one matching GUID_Daten. For a new entry it is the group base itself or a new item
' created from it, with remembered and default values applied through LoadPreserveDataFromRegistry
' and the options. LoadData then calls RefreshDesign, RefreshData and RefreshPflichtfelder in that
' order and builds the title from the most specific group or category it knows. RefreshData sets
' the combos, counts and remarks from _Beobachtung, along with the lock state and the edit rights,
' while ClearForm blanks the controls again.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Class frmEditGruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

	''' <summary>
	''' Only controls are reset here and _Beobachtung is left untouched. Each lookup loses its
	''' DataTable and gets an empty Value, and the header addition is cleared.
	''' </summary>
	Private Sub ClearForm()
		txtBestimmer.DataTable = Nothing
		txtBestimmer.Value = ""

		txtSammlung.DataTable = Nothing
		txtSammlung.Value = ""

		txtArt.DataTable = Nothing

		txtArtExtended.DataTable = Nothing

		txtNachweistyp.DataTable = Nothing
		txtVerhalten.DataTable = Nothing
		txtQualitaet.DataTable = Nothing
		txtReproduktion.DataTable = Nothing
		txtQuartier.DataTable = Nothing
		txtEinheit.DataTable = Nothing
		txtAnzahlGenauigkeit.DataTable = Nothing
		txtAlter.DataTable = Nothing
		txtSubstrat.DataTable = Nothing
		txtSubstratzustand.DataTable = Nothing
		txtTraegerbaum.DataTable = Nothing
		txtDeckungsgrad.DataTable = Nothing

		txtArt.Value = ""
		txtArtExtended.Value = ""
		txtNachweistyp.Value = ""
		txtVerhalten.Value = ""
		txtQualitaet.Value = ""
		txtReproduktion.Value = ""
		txtQuartier.Value = ""
		txtEinheit.Value = ""
		' Allochthonie is a yes/no field, so it is reset to clsEnums.eJaNein.Nein rather than to
		' an empty string.
		txtAllochthonie.Value = clsEnums.eJaNein.Nein
		txtAnzahlMaennlich.Value = ""
		txtAnzahlWeiblich.Value = ""
		txtDetails.Value = ""
		txtAnzahlGenauigkeit.Value = ""
		txtAlter.Value = ""
		txtSubstrat.Value = ""
		txtSubstratzustand.Value = ""
		txtTraegerbaum.Value = ""
		txtDeckungsgrad.Value = ""

		' The count range becomes unset (Nothing) while its accuracy ID goes to 0, which matches
		' the empty state RefreshData can load from an observation.
		Anzahl.AnzahlMin = Nothing
		Anzahl.AnzahlMax = Nothing
		Anzahl.ID_GenauigkeitAnzahl = 0

		txtBemerkung.Text = ""

		KopfZusatz("")
	End Sub

	''' <summary>
	''' ReloadCombos is passed unchanged to RefreshData. When it is True, the shared combo datasets
	''' are refreshed and the controls' tables are cleared before any value is set.
	''' </summary>
	Private Sub LoadData(Optional ByVal ReloadCombos As Boolean = False)
		' The wait cursor is shown and DoEvents lets the form repaint before the load starts.
		' dtStart is only used for the load time shown in development builds.
		UseWaitCursor = True
		Cursor = Cursors.Default
		System.Windows.Forms.Application.DoEvents()
		Dim dtStart As DateTime = Now()

		_Bars.Caption(1) = ""

		CloseCombos()

		' A non-blank GUID_Daten means an existing record. The observation object is created on
		' first use and reused afterwards, and it is only retargeted when GUID_Equal reports a
		' different GUID, so reloading the same record keeps the same object.
		If GUID_Daten.Trim <> "" Then
			If _Beobachtung Is Nothing Then
				_Beobachtung = New clsBeobachtung(_App, GUID_Daten)

			Else
				If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Daten, GUID_Daten) Then

				Else
					_Beobachtung.GUID_Daten = GUID_Daten

				End If

			End If


		Else

			' A blank GUID means a new observation. If the group base has no GUID yet, it is
			' edited directly. Otherwise CreateNewGroupItem supplies a separate item, and the
			' saved base stays as it is.
			If BeobachtungGroupBasis.GUID_Daten.Trim = "" Then
				_Beobachtung = BeobachtungGroupBasis

			Else
				_Beobachtung = BeobachtungGroupBasis.CreateNewGroupItem

			End If


			' Remembered values are applied first, so a category or species passed in through
			' New_ID_Kategorie or New_ID_Art above 0 overrides the preserved one.
			LoadPreserveDataFromRegistry()

			If New_ID_Kategorie > 0 Then
				_Beobachtung.ID_Kategorie = New_ID_Kategorie
			End If

			If New_ID_Art > 0 Then
				_Beobachtung.ID_Art = New_ID_Art
			End If

			'Standardwerte
			If Optionen.Actions.UseDefaultBestimmer Then
				' The default Bestimmer is used only if DCount finds at least one tblBeobachter
				' row with that GUID. A default that matches no observer leaves the preserved or
				' empty value in place.
				If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultBestimmer, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
					_Beobachtung.GUID_Bestimmer = Optionen.Actions.GUID_DefaultBestimmer.Trim
				End If
			End If
			' The service flag default is applied only when its option is on. Otherwise whatever
			' value the new item already carries is kept.
			If Optionen.Actions.UseDefaultFlagService Then
				_Beobachtung.Flag_Service = Optionen.Actions.DefaultFlagService
			End If

		End If

		' RefreshData runs after RefreshDesign and before RefreshPflichtfelder. It only fills the
		' optional combos whose layout item has Visibility Always at that moment.
		RefreshDesign()
		RefreshData(ReloadCombos)
		RefreshPflichtfelder()

		Dim dtEnd As DateTime = Now()

		' Once the observation has a non-empty GUID_Daten, the special-group, group and category
		' hints are reset to 0. The title below then falls back to the observation's own category.
		If _Beobachtung IsNot Nothing Then
			If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Daten) Then
				New_ID_SpezielleGruppe = 0
				New_ID_Gruppe = 0
				New_ID_Kategorie = 0
			End If
		End If

		Dim txt As String

		' The title uses the most specific hint that is set. For example, with
		' New_ID_SpezielleGruppe 0 and New_ID_Gruppe 5, the Artengruppen text for 5 is shown, and
		' the category is only used when both group hints are 0.
		If New_ID_SpezielleGruppe > 0 Then
			txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.SpezielleArtengruppen, New_ID_SpezielleGruppe, 4) '4 = clsEnums.eSprache.Deutsch
		ElseIf New_ID_Gruppe > 0 Then
			txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, New_ID_Gruppe, 4) '4 = clsEnums.eSprache.Deutsch
		ElseIf New_ID_Kategorie > 0 Then
			txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien, New_ID_Kategorie, 4) '4 = clsEnums.eSprache.Deutsch
		Else
			txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien, Beobachtung.ID_Kategorie, 4) '4 = clsEnums.eSprache.Deutsch
		End If
		' Beobachtung_IsNew decides whether the title reads as adding or as editing. The group or
		' category text goes in parentheses either way.
		If Beobachtung_IsNew Then
			KopfTitel("Beobachtung hinzufügen (" & txt & ")")
		Else
			KopfTitel("Beobachtung bearbeiten (" & txt & ")")
		End If

		Text = "Gruppenbeobachtung"

		If _App.Version.Entwicklung Then
			' The load time is converted from milliseconds to seconds and rounded to four places.
			' For example, 1234.56789 ms becomes 1.23456789 and is shown as 1.2346 Sekunden.
			KopfZusatz("(Ladezeit: " & Math.Round((dtEnd - dtStart).TotalMilliseconds / 1000, 4) & " Sekunden)")
		End If

		' The cursor is restored and DoEvents lets the form repaint with all controls filled.
		UseWaitCursor = False
		Cursor = Cursors.Default
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Copies remembered values from Optionen.NewDataPreserveFields into _Beobachtung, which
	''' LoadData must already have set. Each field is copied only when its preserve flag is on. ID
	''' fields are also copied only when the stored text passes IsNumber, so a blank or non-numeric
	''' entry leaves the current value in place instead of failing in CInt.
	''' </summary>
	Private Sub LoadPreserveDataFromRegistry()
		Dim bLoad As Boolean

		' Most stored values are kept per category, so eKat selects which set to read. The
		' observation's own category comes first, and New_ID_Kategorie is used only when that
		' category is 0. For example, ID_Kategorie 0 with New_ID_Kategorie 3 gives eKat 3.
		Dim eKat As clsEnums.eKategorie = 0
		If _Beobachtung IsNot Nothing Then eKat = _Beobachtung.ID_Kategorie
		If eKat = 0 AndAlso New_ID_Kategorie > 0 Then eKat = New_ID_Kategorie

		' Bestimmer is restored when its field is shown or when it is a required field. Einheit
		' below uses the same rule.
		bLoad = Optionen.ViewControlSettingsGroup.IsBestimmer
		If Optionen.RequiredFields.Bestimmer Then bLoad = True
		If bLoad Then
			If Optionen.NewDataPreserveFields.IsPreserveBestimmer Then
				_Beobachtung.GUID_Bestimmer = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Bestimmer)
			End If
		End If

		' Unlike Bestimmer, Sammlung is restored only when its field is shown. Being required does
		' not count here.
		If Optionen.ViewControlSettingsGroup.IsSammlung Then
			If Optionen.NewDataPreserveFields.IsPreserveSammlung Then
				_Beobachtung.GUID_Sammlung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Sammlung)
			End If
		End If

		' After the species ID, the additional species value that matches the observation's kind
		' is restored. That is the negative-record, not-mapped or dummy entry, each read for eKat.
		If Optionen.NewDataPreserveFields.IsPreserveArt Then
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, eKat)) Then
				_Beobachtung.ID_Art = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, eKat))
			End If
			If _Beobachtung.IsNegativnachweis Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_Negativnachweis, eKat)) Then
					_Beobachtung.ID_Art_Negativnachweis = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_Negativnachweis, eKat))
				End If
			End If
			If _Beobachtung.IsNichtKartiert Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_NichtKartiert, eKat)) Then
					_Beobachtung.ID_Art_NichtKartiert = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_NichtKartiert, eKat))
				End If
			End If
			If _Beobachtung.IsDummyArt Then
				' The dummy species text is only added when it is non-blank after trimming. It
				' goes through Add_DummyArt together with eKat instead of being assigned to a
				' property.
				If Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.DummyArt, eKat).Trim <> "" Then
					_Beobachtung.Add_DummyArt(eKat, Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.DummyArt, eKat))
				End If
			End If
		End If

		If Optionen.NewDataPreserveFields.IsPreserveNachweistyp Then
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, eKat)) Then
				_Beobachtung.ID_Nachweistyp = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, eKat))
			End If
		End If

		If Optionen.NewDataPreserveFields.IsPreserveVerhalten Then
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, eKat)) Then
				_Beobachtung.ID_Verhalten = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, eKat))
			End If
		End If

		If Optionen.NewDataPreserveFields.IsPreserveReproduktion Then
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, eKat)) Then
				_Beobachtung.ID_Reproduktion = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, eKat))
			End If
		End If

		' As with Bestimmer, Einheit is restored when its field is shown or required, and then
		' only if the preserve flag is set and the stored value is numeric.
		bLoad = Optionen.ViewControlSettingsGroup.IsEinheit
		If Optionen.RequiredFields.Einheit Then bLoad = True
		If bLoad Then
			If Optionen.NewDataPreserveFields.IsPreserveEinheit Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, eKat)) Then
					_Beobachtung.ID_Einheit = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, eKat))
				End If
			End If
		End If
		' Substrate, substrate condition, host tree and cover are restored only for the two
		' plant and fungus categories, and only when their fields are shown.
		Select Case eKat
			Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
				bLoad = Optionen.ViewControlSettingsGroup.IsSubstrat
			Case Else
				bLoad = False
		End Select
		If bLoad Then
			If Optionen.NewDataPreserveFields.IsPreserveSubstrat Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, eKat)) Then
					_Beobachtung.ID_Substrat = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, eKat))
				End If
			End If
		End If
		Select Case eKat
			Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
				bLoad = Optionen.ViewControlSettingsGroup.IsSubstratzustand
			Case Else
				bLoad = False
		End Select
		If bLoad Then
			If Optionen.NewDataPreserveFields.IsPreserveSubstratzustand Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, eKat)) Then
					_Beobachtung.ID_Substratzustand = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, eKat))
				End If
			End If
		End If
		Select Case eKat
			Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
				bLoad = Optionen.ViewControlSettingsGroup.IsTraegerbaum
			Case Else
				bLoad = False
		End Select
		If bLoad Then
			If Optionen.NewDataPreserveFields.IsPreserveTraegerbaum Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, eKat)) Then
					_Beobachtung.ID_Traegerbaum = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, eKat))
				End If
			End If
		End If
		Select Case eKat
			Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
				bLoad = Optionen.ViewControlSettingsGroup.IsDeckung
			Case Else
				bLoad = False
		End Select
		If bLoad Then
			If Optionen.NewDataPreserveFields.IsPreserveDeckungsgrad Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, eKat)) Then
					_Beobachtung.ID_Deckungsgrad = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, eKat))
				End If
			End If
		End If

		' bLoad is reset so the Deckung decision above cannot carry over into the Quartiertyp
		' check when no species is set.
		bLoad = False
		' The species is read from _Beobachtung.ID_Art, not from the txtArt control, since
		' RefreshData only fills txtArt after this method returns. An unset species skips Quartiertyp.
		If _Beobachtung.ID_Art > 0 Then
			' Quartiertyp is restored only when IsFledermaus returns True for the current species
			' ID.
			bLoad = clsGlobalFunctions.IsFledermaus(CInt(_Beobachtung.ID_Art), _App)
		End If
		If bLoad Then
			If Optionen.NewDataPreserveFields.IsPreserveQuartiertyp Then
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, eKat)) Then
					_Beobachtung.ID_Quartiertyp = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, eKat))
				End If
			End If
		End If

		'Anzahl
		If Optionen.NewDataPreserveFields.IsPreserveAnzahl Then
			' The count accuracy, minimum and maximum are read without a category argument, so
			' they are shared across categories, unlike the ID fields above. Each value is checked
			' with IsNumber on its own, so one value can be restored while another is not.
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Anzahl)) Then
				_Beobachtung.ID_GenauigkeitAnzahl = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Anzahl))
			End If
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Min)) Then
				_Beobachtung.AnzahlMin = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Min))
			End If
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Max)) Then
				_Beobachtung.AnzahlMax = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Max))
			End If
		End If

		'Bemerkung
		If Optionen.NewDataPreserveFields.IsPreserveBemerkung Then
			' The remark is copied as stored, with no numeric check, and it too is read without a
			' category.
			_Beobachtung.Bemerkung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Bemerkung)
		End If

	End Sub

	''' <summary>
	''' Writes the current _Beobachtung into the controls. With ReloadCombos, the shared
	''' ComboBoxDatasets are refreshed first and then each combo's table is cleared, before
	''' CheckCombo sets any value.
	''' </summary>
	Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)
		If ReloadCombos Then
			_App.NetObjects.ComboBoxDatasets.Refresh()

			txtBestimmer.ClearDataTable()
			txtSammlung.ClearDataTable()
			txtArt.ClearDataTable()
			txtArtExtended.ClearDataTable()
			txtNachweistyp.ClearDataTable()
			txtVerhalten.ClearDataTable()
			txtQualitaet.ClearDataTable()
			txtReproduktion.ClearDataTable()
			txtQuartier.ClearDataTable()
			txtEinheit.ClearDataTable()
			txtNachweissicherheit.ClearDataTable()
			txtAnzahlGenauigkeit.ClearDataTable()
			txtAlter.ClearDataTable()
			txtSubstrat.ClearDataTable()
			txtSubstratzustand.ClearDataTable()
			txtTraegerbaum.ClearDataTable()
			txtDeckungsgrad.ClearDataTable()
		End If

		' When _Beobachtung is Nothing, no control changes and only the cursor is reset at the
		' end.
		If _Beobachtung IsNot Nothing Then
			Cursor.Current = Cursors.WaitCursor

			' Bestimmer, Sammlung and species are set regardless of layout visibility. The
			' extended species combo is then filled for each kind that applies, always pairing
			' ID_Art with that kind's extra value.
			CheckCombo(txtBestimmer, _Beobachtung.GUID_Bestimmer)
			CheckCombo(txtSammlung, _Beobachtung.GUID_Sammlung)
			CheckCombo(txtArt, _Beobachtung.ID_Art)
			If _Beobachtung.IsDummyArt Then
				CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.Detail_DummyArt)
			End If
			If _Beobachtung.IsNegativnachweis Then
				CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_Negativnachweis)
			End If
			If _Beobachtung.IsNichtKartiert Then
				CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_NichtKartiert)
			End If

			' The remaining lookups are set only when their layout item is shown with Visibility
			' Always. A hidden item keeps whatever value its control already had.
			If itemNachweistyp.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtNachweistyp, _Beobachtung.ID_Nachweistyp)
			If itemVerhalten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtVerhalten, _Beobachtung.ID_Verhalten)
			If itemQualitaet.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtQualitaet, _Beobachtung.ID_Qualitaet)
			If itemReproduktion.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtReproduktion, _Beobachtung.ID_Reproduktion)
			If itemQuartier.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtQuartier, _Beobachtung.ID_Quartiertyp)
			If itemAlter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtAlter, _Beobachtung.ID_Alter)
			If itemSubstrat.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtSubstrat, _Beobachtung.ID_Substrat)
			If itemSubstratzustand.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtSubstratzustand, _Beobachtung.ID_Substratzustand)
			If itemTraegerbaum.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtTraegerbaum, _Beobachtung.ID_Traegerbaum)
			If itemDeckungsgrad.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtDeckungsgrad, _Beobachtung.ID_Deckungsgrad)

			' The Boolean Allochthonie is mapped to the yes/no enum and stored as an Integer: True
			' becomes Ja and False becomes Nein.
			txtAllochthonie.Value = CInt(IIf(_Beobachtung.Allochthonie, clsEnums.eJaNein.Ja, clsEnums.eJaNein.Nein))

			' The count control and its accuracy combo are only updated while itemAnzahl is shown.
			' Min and max are copied as they are, including unset values.
			If itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
				With Anzahl
					.ID_GenauigkeitAnzahl = _Beobachtung.ID_GenauigkeitAnzahl
					.AnzahlMin = _Beobachtung.AnzahlMin
					.AnzahlMax = _Beobachtung.AnzahlMax
				End With

				CheckCombo(txtAnzahlGenauigkeit, _Beobachtung.ID_GenauigkeitAnzahl)
			End If

			If itemEinheit.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtEinheit, _Beobachtung.ID_Einheit)

			If itemNachweissicherheit.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then CheckCombo(txtNachweissicherheit, _Beobachtung.ID_Nachweissicherheit)

			' For plant and fungus categories the male and female fields show the flowering and
			' non-flowering counts. Both are cleared first, so a missing value leaves the field
			' empty.
			Select Case _Beobachtung.ID_Kategorie
				Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
					txtAnzahlMaennlich.Value = ""
					txtAnzahlWeiblich.Value = ""

					If _Beobachtung.AnzahlBluehend.HasValue Then txtAnzahlMaennlich.Value = _Beobachtung.AnzahlBluehend.Value
					If _Beobachtung.AnzahlNichtBluehend.HasValue Then txtAnzahlWeiblich.Value = _Beobachtung.AnzahlNichtBluehend.Value
				Case Else
					txtAnzahlMaennlich.Value = ""
					txtAnzahlWeiblich.Value = ""

					If _Beobachtung.AnzahlMaennlich.HasValue Then txtAnzahlMaennlich.Value = _Beobachtung.AnzahlMaennlich.Value
					If _Beobachtung.AnzahlWeiblich.HasValue Then txtAnzahlWeiblich.Value = _Beobachtung.AnzahlWeiblich.Value
			End Select

			' The detail text and the remark are copied directly from the observation, without any
			' visibility check.
			txtDetails.Value = _Beobachtung.AnzahlDetails

			txtBemerkung.Text = _Beobachtung.Bemerkung

			' The lock is checked against the form's GUID_Daten, not the observation's. It is
			' cleared first, so an earlier True does not persist when the item is no longer
			' locked.
			_IsLocked = False
			If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then _IsLocked = True

			' A new observation (blank GUID) needs the add-new right. An existing one needs the
			' edit right, checked against the record's GUID_User. RefreshEnabled runs after both
			' flags are set.
			If _Beobachtung.GUID_Daten.Trim = "" Then
				_CanEditBeobachtung = _App.User.HasRights(clsEnums.eUserRights.eAddNew)
			Else
				_CanEditBeobachtung = _App.User.HasRights(clsEnums.eUserRights.eEdit, _Beobachtung.GUID_User)
			End If

			RefreshEnabled()

			SetCheckRefItemsValid()

		End If

		' This cursor reset runs whether or not an observation was loaded, which undoes the wait
		' cursor set above.
		Cursor.Current = Cursors.Default
	End Sub

End Class
End Namespace
