' Loads a group observation record into this edit form, fills in starting values for new entries,
' and copies values between the record object `_Beobachtung` and the form's controls. `LoadData`
' picks, reuses or creates the record from `GUID_Daten` or `BeobachtungGroupBasis`. For a new
' entry it applies remembered values through `LoadPreserveDataFromRegistry` and the option
' defaults. It then runs `RefreshDesign`, `RefreshData` and `RefreshBackColors` in that order and
' builds the heading. `RefreshData` writes each record field into its combo or text control and
' works out the lock and edit-rights state. `SearchArt` opens a shared species search dialog and
' puts the chosen species into the species controls.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditGruppenbeobachtung
    Inherits KryptonForm
#Region "Formular Daten"
    ''' <summary>
    ''' Empties every control on the form, first removing each combo's data table and then its
    ''' value. The count control is reset to no minimum or maximum with Einzelangaben accuracy.
    ''' `_Beobachtung` itself is left untouched, so only the display is cleared.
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
        chkAllochthonie.Checked = False
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""
        txtDetails.Value = ""
        txtAnzahlGenauigkeit.Value = ""
        txtAlter.Value = ""
        txtSubstrat.Value = ""
        txtSubstratzustand.Value = ""
        txtTraegerbaum.Value = ""
        txtDeckungsgrad.Value = ""
        ' Setting `Nothing` rather than 0 leaves the count bounds unset instead of recording a
        ' zero count.
        Anzahl.AnzahlMin = Nothing
        Anzahl.AnzahlMax = Nothing
        Anzahl.ID_GenauigkeitAnzahl = eGenauigkeit_Anzahl.Einzelangaben
        txtBemerkung.Text = ""
        HeaderAllgemein.Values.Description = ""
    End Sub

    ''' <summary>
    ''' `ReloadCombos` is only passed on to `RefreshData`, where True reloads every shared combo
    ''' dataset before the controls are filled. The elapsed time from start to the end of the
    ''' refresh calls is measured for the development-build description line.
    ''' </summary>
    Private Sub LoadData(Optional ReloadCombos As Boolean = False)
        Dim AbfrageDauer As Double
        Dim TimeStartRefresh As Date
        Dim TimeEndeRefresh As Date
        Dim Kategorie As String

        ' `DoEvents` lets the wait cursor and the cleared status label paint before the
        ' synchronous loading work blocks the UI thread.
        UseWaitCursor = True
        Cursor = System.Windows.Forms.Cursors.Default
        Application.DoEvents()

        TimeStartRefresh = Now
        lblStatus.Text = ""

        CloseCombos()

        'Beobachtung selbst laden/zuordnen
        If GUID_Daten.Trim <> "" Then
            If _Beobachtung Is Nothing Then
                'Beobachtung neu anlegen
                _Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            Else
                If Not GUID_Equal(_Beobachtung.GUID_Daten, GUID_Daten) Then
                    _Beobachtung.GUID_Daten = GUID_Daten
                End If
            End If
        Else
            ' No GUID means a new entry. If the group base record has no GUID yet, it becomes the
            ' edited record itself; otherwise `CreateNewGroupItem` supplies a separate item based
            ' on it.
            If BeobachtungGroupBasis.GUID_Daten.Trim = "" Then
                _Beobachtung = BeobachtungGroupBasis
            Else
                _Beobachtung = BeobachtungGroupBasis.CreateNewGroupItem
            End If

            'Vorbelegungen von den im Formular festgelegten Artdaten
            'Daten aus der Registry laden und übernehmen
            LoadPreserveDataFromRegistry()

            ' The category is assigned after the remembered values are applied.
            ' `LoadPreserveDataFromRegistry` therefore still sees the record's earlier category,
            ' or `New_ID_Kategorie` when that category is Unbestimmt.
            _Beobachtung.ID_Kategorie = New_ID_Kategorie

            ' Only a positive preset species overrides, so 0 keeps any species restored from the
            ' remembered values.
            If New_ID_Art > 0 Then _Beobachtung.ID_Art = New_ID_Art

            If Optionen.Actions.UseDefaultBestimmer Then
                ' The default determiner is applied only when `DCount` finds at least one row in
                ' `tblBeobachter` with that GUID. An unknown or deleted GUID is therefore never
                ' written. When applied, it replaces a remembered determiner.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Optionen.Actions.GUID_DefaultBestimmer, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                    _Beobachtung.GUID_Bestimmer = Optionen.Actions.GUID_DefaultBestimmer.Trim
                End If
            End If

            ' Applied after the remembered values, so this option default wins for `Flag_Service`.
            If Optionen.Actions.UseDefaultFlagService Then
                _Beobachtung.Flag_Service = Optionen.Actions.DefaultFlagService
            End If
        End If

        ' `RefreshData` only fills combos whose panels are visible. The panel state in place when
        ' it runs therefore decides which fields get loaded, so this order of the three calls
        ' matters.
        RefreshDesign()
        RefreshData(ReloadCombos)
        RefreshBackColors()

        TimeEndeRefresh = Now

        ' The `TimeSpan` is converted to seconds, e.g. 250 ms gives 0.25.
        AbfrageDauer = (TimeEndeRefresh - TimeStartRefresh).TotalMilliseconds / 1000.0#

        ' Once the record has a GUID, the preset group and category ids are zeroed. The heading
        ' below then falls through to the record's own category.
        If Not Beobachtung Is Nothing Then
            If Not GUID_Empty(Beobachtung.GUID_Daten) Then
                New_ID_SpezielleGruppe = 0
                New_ID_Gruppe = 0
                New_ID_Kategorie = 0
            End If
        End If

        ' The heading label is chosen in this order: special group, group, preset category, record
        ' category. E.g. `New_ID_SpezielleGruppe` 0 and `New_ID_Gruppe` 5 give the German name of
        ' group 5 from `tblGruppen`.
        If New_ID_SpezielleGruppe > 0 Then
            Kategorie = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblSpezielleGruppen, New_ID_SpezielleGruppe, eSprache.Deutsch)
        Else
            If New_ID_Gruppe > 0 Then
                Kategorie = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblGruppen, New_ID_Gruppe, eSprache.Deutsch)
            Else
                If New_ID_Kategorie > 0 Then
                    Kategorie = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblKategorien, New_ID_Kategorie, eSprache.Deutsch)
                Else
                    Kategorie = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblKategorien, Beobachtung.ID_Kategorie, eSprache.Deutsch)
                End If
            End If
        End If

        ' Only the add/edit wording depends on `Beobachtung_IsNew`; the category label from above
        ' is used in both cases.
        If Beobachtung_IsNew Then
            HeaderAllgemein.Values.Heading = "Beobachtung hinzufügen (" & Kategorie & ")"
        Else
            HeaderAllgemein.Values.Heading = "Beobachtung bearbeiten (" & Kategorie & ")"
        End If

        Text = "Gruppenbeobachtung"

        ' This overwrites the description cleared elsewhere, e.g. a 0.25 s load shows "(Ladezeit:
        ' 0.25 Sekunden)" with at most four decimals.
        If _App.Version.Entwicklung Then HeaderAllgemein.Values.Description = "(Ladezeit: " & Math.Round(AbfrageDauer, 4) & " Sekunden)"

        'Cursor auf standartwert wiederherstellen
        UseWaitCursor = False
        Cursor = System.Windows.Forms.Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Copies remembered values from `Optionen.NewDataPreserveFields` into `_Beobachtung` for each
    ''' field whose preserve flag is set. Most values are looked up per category via
    ''' `PreserveKategorie`. Numeric values are applied only when `IsNumber` accepts them, so a
    ''' blank or non-numeric entry keeps the record's current value. LoadData calls it only for new
    ''' entries, after `_Beobachtung` has been assigned.
    ''' </summary>
    Private Sub LoadPreserveDataFromRegistry()
        Dim ForceSusseDatenAllgemein As Boolean
        Dim PreserveKategorie As eKategorie

        If Not _Beobachtung Is Nothing Then PreserveKategorie = _Beobachtung.ID_Kategorie
        ' A record without a category falls back to the preset category, so remembered values for
        ' the category the form was opened for can still be found. If both are missing, lookups
        ' use Unbestimmt.
        If PreserveKategorie = eKategorie.Unbestimmt And New_ID_Kategorie > 0 Then PreserveKategorie = New_ID_Kategorie

        'Zuordnung Preserved Parameter und Special Defaultwerte
        '--AllgemeineDaten --------------------------------
        ForceSusseDatenAllgemein = Optionen.ViewControlSettingsGroup.IsBestimmer
        ' The determiner is restored when the group view shows that field or when it is a required
        ' field. Either condition is enough.
        If Optionen.RequiredFields.Bestimmer Then ForceSusseDatenAllgemein = True
        If ForceSusseDatenAllgemein Then
            If Optionen.NewDataPreserveFields.IsPreserveBestimmer Then _Beobachtung.GUID_Bestimmer = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Bestimmer)
        End If

        'Gruppenmodus weglassen!
        If Optionen.ViewControlSettingsGroup.IsSammlung Then
            ' The collection depends only on the view setting; unlike the determiner, a
            ' required-field option is not checked.
            If Optionen.NewDataPreserveFields.IsPreserveSammlung Then _Beobachtung.GUID_Sammlung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Sammlung)
        End If

        ' The species is set first. The Negativnachweis, NichtKartiert and DummyArt checks below
        ' are evaluated on the record after that assignment.
        If Optionen.NewDataPreserveFields.IsPreserveArt Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, PreserveKategorie)) Then _Beobachtung.ID_Art = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, PreserveKategorie))
            If _Beobachtung.IsNegativnachweis Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_Negativnachweis, PreserveKategorie)) Then _Beobachtung.ID_Art_Negativnachweis = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_Negativnachweis, PreserveKategorie))
            End If
            If _Beobachtung.IsNichtKartiert Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_NichtKartiert, PreserveKategorie)) Then _Beobachtung.ID_Art_NichtKartiert = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_NichtKartiert, PreserveKategorie))
            End If
            If _Beobachtung.IsDummyArt Then
                ' A dummy-species detail is added only when it is non-blank after trimming;
                ' whitespace-only text adds nothing.
                If Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Dummyart_Detail, PreserveKategorie).Trim <> "" Then _Beobachtung.Add_DummyArt(PreserveKategorie, Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Dummyart_Detail, PreserveKategorie))
            End If
        End If

        If Optionen.NewDataPreserveFields.IsPreserveNachweistyp Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, PreserveKategorie)) Then _Beobachtung.ID_Nachweistyp = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, PreserveKategorie))
        End If

        If Optionen.NewDataPreserveFields.IsPreserveVerhalten Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, PreserveKategorie)) Then _Beobachtung.ID_Verhalten = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, PreserveKategorie))
        End If

        If Optionen.NewDataPreserveFields.IsPreserveReproduktion Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, PreserveKategorie)) Then _Beobachtung.ID_Reproduktion = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, PreserveKategorie))
        End If

        ' The unit follows the same rule as the determiner: restored when shown or required.
        ForceSusseDatenAllgemein = Optionen.ViewControlSettingsGroup.IsEinheit
        If Optionen.RequiredFields.Einheit Then ForceSusseDatenAllgemein = True
        If ForceSusseDatenAllgemein Then
            If Optionen.NewDataPreserveFields.IsPreserveEinheit Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, PreserveKategorie)) Then _Beobachtung.ID_Einheit = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, PreserveKategorie))
            End If
        End If

        ' Substrat, Substratzustand, Traegerbaum and Deckungsgrad are restored only for the
        ' Fledermaus and Wochenstube categories, and only when the group view shows them. Each
        ' Select recomputes the flag, so every other category skips all four.
        Select Case PreserveKategorie
            Case eKategorie.Fledermaus, eKategorie.Wochenstube
                ForceSusseDatenAllgemein = Optionen.ViewControlSettingsGroup.IsSubstrat
            Case Else
                ForceSusseDatenAllgemein = False
        End Select
        If ForceSusseDatenAllgemein Then
            If Optionen.NewDataPreserveFields.IsPreserveSubstrat Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, PreserveKategorie)) Then _Beobachtung.ID_Substrat = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, PreserveKategorie))
            End If
        End If

        Select Case PreserveKategorie
            Case eKategorie.Fledermaus, eKategorie.Wochenstube
                ForceSusseDatenAllgemein = Optionen.ViewControlSettingsGroup.IsSubstratzustand
            Case Else
                ForceSusseDatenAllgemein = False
        End Select
        If ForceSusseDatenAllgemein Then
            If Optionen.NewDataPreserveFields.IsPreserveSubstratzustand Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, PreserveKategorie)) Then _Beobachtung.ID_Substratzustand = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, PreserveKategorie))
            End If
        End If

        Select Case PreserveKategorie
            Case eKategorie.Fledermaus, eKategorie.Wochenstube
                ForceSusseDatenAllgemein = Optionen.ViewControlSettingsGroup.IsTraegerbaum
            Case Else
                ForceSusseDatenAllgemein = False
        End Select
        If ForceSusseDatenAllgemein Then
            If Optionen.NewDataPreserveFields.IsPreserveTraegerbaum Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, PreserveKategorie)) Then _Beobachtung.ID_Traegerbaum = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, PreserveKategorie))
            End If
        End If

        Select Case PreserveKategorie
            Case eKategorie.Fledermaus, eKategorie.Wochenstube
                ForceSusseDatenAllgemein = Optionen.ViewControlSettingsGroup.IsDeckung
            Case Else
                ForceSusseDatenAllgemein = False
        End Select
        If ForceSusseDatenAllgemein Then
            If Optionen.NewDataPreserveFields.IsPreserveDeckungsgrad Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, PreserveKategorie)) Then _Beobachtung.ID_Deckungsgrad = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, PreserveKategorie))
            End If
        End If

        ' Reset so the flag left over from the Deckungsgrad check cannot enable Quartiertyp.
        ForceSusseDatenAllgemein = False
        ' Quartiertyp is preserved only if the record's species is a bat. _Beobachtung.ID_Art is
        ' read here, not the control's value, and a non-numeric value leaves Quartiertyp unset.
        If IsNumber(_Beobachtung.ID_Art) Then
            ForceSusseDatenAllgemein = IsFledermaus(CInt(_Beobachtung.ID_Art), _App)
        End If

        If ForceSusseDatenAllgemein Then
            If Optionen.NewDataPreserveFields.IsPreserveQuartiertyp Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, PreserveKategorie)) Then _Beobachtung.ID_Quartiertyp = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, PreserveKategorie))
            End If
        End If

        ' Count accuracy, minimum and maximum are read without a category argument. Unlike the
        ' fields above, they come back the same whatever the category.
        If Optionen.NewDataPreserveFields.IsPreserveAnzahl Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_GenauigkeitAnzahl)) Then _Beobachtung.ID_GenauigkeitAnzahl = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_GenauigkeitAnzahl))
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMin)) Then _Beobachtung.AnzahlMin = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMin))
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMax)) Then _Beobachtung.AnzahlMax = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMax))
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBemerkung Then
            ' The remark is copied unconditionally when preserved, so an empty remembered remark
            ' also clears the record's remark.
            _Beobachtung.Bemerkung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Bemerkung)
        End If
    End Sub

    ''' <summary>
    ''' Writes the current record into the controls and derives `_IsLocked` and
    ''' `_CanEditBeobachtung`, then refreshes enabled state and the reference-item check. With
    ''' `ReloadCombos` the shared datasets are reloaded and every combo's data table is cleared
    ''' first, so no control keeps a table from before the reload.
    ''' </summary>
    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)
        If ReloadCombos Then
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.alle)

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

        ' With no record, no control is touched and only the cursor is reset.
        If Not _Beobachtung Is Nothing Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'AllgemeineDaten -----------------------------
            CheckCombo(txtBestimmer, _Beobachtung.GUID_Bestimmer)
            CheckCombo(txtSammlung, _Beobachtung.GUID_Sammlung)
            ' The species is always written. The extended species combo is filled from whichever
            ' of the dummy detail, negative-record species or not-mapped species applies to the
            ' record.
            CheckCombo(txtArt, _Beobachtung.ID_Art)
            If _Beobachtung.IsDummyArt Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.Detail_DummyArt)
            If _Beobachtung.IsNegativnachweis Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_Negativnachweis)
            If _Beobachtung.IsNichtKartiert Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_NichtKartiert)
            ' Optional fields are written only while their panel is visible. A hidden field keeps
            ' whatever its control held before.
            If PanelNachweistyp.Visible Then CheckCombo(txtNachweistyp, _Beobachtung.ID_Nachweistyp)
            If PanelVerhalten.Visible Then CheckCombo(txtVerhalten, _Beobachtung.ID_Verhalten)
            If PanelQualitaet.Visible Then CheckCombo(txtQualitaet, _Beobachtung.ID_Qualitaet)
            If PanelReproduktion.Visible Then CheckCombo(txtReproduktion, _Beobachtung.ID_Reproduktion)
            If PanelQuartier.Visible Then CheckCombo(txtQuartier, _Beobachtung.ID_Quartiertyp)

            If PanelAlter.Visible Then CheckCombo(txtAlter, _Beobachtung.ID_Alter)
            If PanelSubstrat.Visible Then CheckCombo(txtSubstrat, _Beobachtung.ID_Substrat)
            If PanelSubstratzustand.Visible Then CheckCombo(txtSubstratzustand, _Beobachtung.ID_Substratzustand)
            If PanelTraegerbaum.Visible Then CheckCombo(txtTraegerbaum, _Beobachtung.ID_Traegerbaum)
            If PanelDeckung.Visible Then CheckCombo(txtDeckungsgrad, _Beobachtung.ID_Deckungsgrad)

            chkAllochthonie.Checked = _Beobachtung.Allochthonie
            ' The count control and the accuracy combo both receive the record's accuracy, so the
            ' two stay consistent.
            If PanelAnzahl.Visible Then
                With Anzahl
                    .ID_GenauigkeitAnzahl = _Beobachtung.ID_GenauigkeitAnzahl
                    .AnzahlMin = _Beobachtung.AnzahlMin
                    .AnzahlMax = _Beobachtung.AnzahlMax
                End With
                CheckCombo(txtAnzahlGenauigkeit, _Beobachtung.ID_GenauigkeitAnzahl)
            End If

            If PanelEinheit.Visible Then CheckCombo(txtEinheit, _Beobachtung.ID_Einheit)

            If PanelNachweissicherheit.Visible Then CheckCombo(txtNachweissicherheit, _Beobachtung.ID_Nachweissicherheit)

            ' For Fledermaus and Wochenstube the two count boxes show `AnzahlBluehend` and
            ' `AnzahlNichtBluehend`; other categories show the male and female counts. Both boxes
            ' are cleared first, so a missing value shows empty instead of the previous record's
            ' number.
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Fledermaus, eKategorie.Wochenstube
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
            txtDetails.Value = _Beobachtung.AnzahlDetails

            txtBemerkung.Text = _Beobachtung.Bemerkung

            ' The lock is looked up by the form's `GUID_Daten`, which is blank for a new entry.
            _IsLocked = False
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then _IsLocked = True

            ' A record without a GUID needs the AddNewItem right. An existing record needs EditOwn
            ' checked against its owner `GUID_User`.
            If _Beobachtung.GUID_Daten.Trim = "" Then
                _CanEditBeobachtung = _App.User.HasRights(eUserRights.AddNewItem, "", "", "")
            Else
                _CanEditBeobachtung = _App.User.HasRights(eUserRights.EditOwn, _Beobachtung.GUID_User, "", "")
            End If

            ' Runs after the lock and rights are set, so the enabled state reflects the values
            ' just computed.
            RefreshEnabled()
            SetCheckRefItemsValid()
        End If

        'Standardcursor wieder hierstellen
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Formular Eingaben"
    ''' <summary>
    ''' Does nothing without edit rights. The search dialog is a single instance stored in
    ''' `_App.Objects` and created on first use, so its settings are re-applied on every call. The
    ''' local `New_ID_Art` hides the form member of the same name, so the form's preset species is
    ''' not changed here.
    ''' </summary>
    Private Sub SearchArt()
        Dim frm As UserControls.frmSearchArt
        Dim New_ID_Art As Integer = 0
        Dim Checked_ID_Art As Integer = 0

        If Not CanEditBeobachtung Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArtForm) Then
            frm = New UserControls.frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArtForm, frm)
        End If

        frm = _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArtForm)

        ' The search is fixed to the record's category and excludes dummy, negative-record and
        ' not-mapped entries. For a new record it starts at the preset group when one is set.
        With frm
            .UseFilterArtentyp = True
            .Kategorie_Init = _Beobachtung.ID_Kategorie
            .Kategorie_Locked = True
            .Root_SystemCode = ""
            .Root_Gruppe = 0
            .Include_DummyArt = False
            .Include_Negativnachweis = False
            .Include_NichtKartiert = False
            If Beobachtung_IsNew Then
                If New_ID_Gruppe > 0 Then
                    .Root_Gruppe = New_ID_Gruppe
                End If
            End If

            .MultiSelect = False
            .RefreshForm()

            Windows.Forms.Cursor.Current = Cursors.Default

            If .ShowDialog(_App.System.MainWindow) = Windows.Forms.DialogResult.OK Then
                ' Only a selection that differs from the current species counts. Cancelling or
                ' picking the same species leaves 0 and ends the method below.
                If .Selected_ID_Art <> txtArt.Value Then New_ID_Art = .Selected_ID_Art
            End If
        End With

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If New_ID_Art = 0 Then
            Exit Sub
        Else
            ' `CheckSelectedArt` may return a different id than the one selected, and its result
            ' is what gets written to the controls.
            Checked_ID_Art = _App.NetObjects.Functions.CheckSelectedArt(_App, New_ID_Art)
            If Checked_ID_Art <> New_ID_Art Then New_ID_Art = Checked_ID_Art
            CheckCombo(txtArt, New_ID_Art)
            ' The extended species value is reset to blank because it belonged to the previous
            ' species.
            CheckComboArtExtended(New_ID_Art, "")
            RefreshBackColors()
            RefreshDesign()
            Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Reloads only the shared collections dataset; `txtSammlung` keeps its current binding until
    ''' `RefreshCombo_Sammlung` runs.
    ''' </summary>
    Public Sub ReLoadCombo_Sammlung()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlungen)
    End Sub

    ''' <summary>
    ''' Reloads only the shared observer dataset; no control is rebound here.
    ''' </summary>
    Public Sub ReLoadCombo_Beobachter()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
    End Sub

    ''' <summary>
    ''' Re-applies the collection combo with its own current value, e.g. after
    ''' `ReLoadCombo_Sammlung`, so the selection is kept against the reloaded data.
    ''' </summary>
    Public Sub RefreshCombo_Sammlung()
        CheckCombo(txtSammlung, txtSammlung.Value)
    End Sub
#End Region
End Class
