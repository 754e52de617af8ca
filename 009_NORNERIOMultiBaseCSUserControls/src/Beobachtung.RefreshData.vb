' Loads the current observation record (_Beobachtung) into the control's editor fields, shows its
' find spot on a map, and lets the user pick a new species or location through search dialogs.
' RefreshData is the central fill routine: it can first discard cached combo lists, then fills
' dates, people, optional fields, location, species, counts and detail panels in a fixed sequence,
' logging the seconds spent on each section. It also updates the shared _Fundpunkt, _GUID_Ort and
' _Flag_Basisort fields. RefreshMap reads _Fundpunkt to choose between the web tile map and the
' overview map. SearchArt and SearchOrt write a selection back through CheckCombo or Set_GUID_Ort
' and then refresh the affected parts of the form.
Option Explicit On

Imports NORNERIO.Standard.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

#Region "XPBase.dll"

#End Region

#Region "UnDo"

#End Region

#Region "Controls"

#End Region

#Region "Form"

    ''' <summary>
    ''' Copies every field of _Beobachtung into its control. Passing ReloadCombos = True first
    ''' refreshes the shared combo datasets and clears each filter combo's data table. If no
    ''' observation is loaded, only the cursor reset at the end runs.
    ''' </summary>
    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)
        'Zeitmessung
        Dim T As DateTime
        Dim bFlag As Boolean = False
        Dim bFlag_2 As Boolean = False
        Dim strX As String = ""
        Dim strY As String = ""

        ' T is the start of the current timing section. Each log line writes the milliseconds
        ' since T divided by 1000 and rounded to 4 places, then resets T. For example, 1234.56789
        ' ms is logged as "1.2346 sec".
        T = Now

        ' The shared ComboBoxDatasets are refreshed before the per-control tables are cleared, so
        ' the clearing acts on data that has already been reloaded.
        If ReloadCombos Then
            _App.NetObjects.ComboBoxDatasets.Refresh()

            'Filtercomboboxen löschen
            txtBeobachter.ClearDataTable()
            txtBestimmer.ClearDataTable()
            txtSammlung.ClearDataTable()
            txtQuelle.ClearDataTable()
            txtHerkunft.ClearDataTable()
            txtSyncronisation.ClearDataTable()

            txtToleranz.ClearDataTable()
            txtRegion.ClearDataTable()
            txtBiotop.ClearDataTable()

            txtArt.ClearDataTable()
            txtNachweistyp.ClearDataTable()

            txtAlter.ClearDataTable()
            txtVerhalten.ClearDataTable()
            txtQualitaet.ClearDataTable()
            txtReproduktion.ClearDataTable()

            txtSubstrat.ClearDataTable()
            txtSubstratzustand.ClearDataTable()
            txtTraegerbaum.ClearDataTable()
            txtDeckungsgrad.ClearDataTable()

            txtQuartier.ClearDataTable()

            txtGenauigkeitAnzahl.ClearDataTable()

            txtVerwendung.ClearDataTable()
            txtHerausgabe.ClearDataTable()

            txtArtExtended.ClearDataTable()
            txtNachweissicherheit.ClearDataTable()
            txtEinheit.ClearDataTable()
            txtDatumsgenauigkeit.ClearDataTable()

            Application.AddApplicationLog("Beobachtung", "RefreshData", "Reset Combos", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now
        End If

        ' The wait cursor is set only inside this branch, but it is reset to Default after the End
        ' If in every case.
        If Not _Beobachtung Is Nothing Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'Daten
            If _Beobachtung.Datum.HasValue Then
                ' A time is appended only when hour or minute is non-zero, and seconds are
                ' ignored. For example, 14:30 gives the date followed by " 14:30", while an
                ' observation at exactly 00:00 shows the date alone.
                If _Beobachtung.Datum.Value.Hour <> 0 OrElse
                    _Beobachtung.Datum.Value.Minute <> 0 Then
                    txtDatum.Value = _Beobachtung.Datum.Value.ToString("dd.MM.yyyy") & " " & _Beobachtung.Datum.Value.ToString("HH:mm")
                Else
                    txtDatum.Value = _Beobachtung.Datum.Value.ToString("dd.MM.yyyy")
                End If

                ' Neither part is zero-padded, so March gives "3/" followed by the year.
                txtMonat.Value = _Beobachtung.Datum.Value.Month & "/" & _Beobachtung.Datum.Value.Year
            Else
                ' Without a full date, the month box falls back to "month/year", then to the year
                ' alone, then to empty. In each of these fallbacks the date box is blanked.
                If _Beobachtung.Monat.HasValue AndAlso _Beobachtung.Jahr.HasValue Then
                    txtDatum.Value = ""
                    txtMonat.Value = _Beobachtung.Monat.Value.ToString & "/" & _Beobachtung.Jahr.Value.ToString
                Else
                    If _Beobachtung.Jahr.HasValue Then
                        txtDatum.Value = ""
                        txtMonat.Value = _Beobachtung.Jahr.Value.ToString
                    Else
                        txtDatum.Value = ""
                        txtMonat.Value = ""
                    End If
                End If

            End If

            txtWeitereBeobachter.Value = _Beobachtung.Zusatz_WeitereBeobachter
            ' When extra observers exist, the label gets a "(+)" marker and a tooltip listing
            ' them. Otherwise both are reset, so nothing is left over from a previously shown
            ' record.
            If _Beobachtung.Zusatz_WeitereBeobachter.Trim <> "" Then
                lblBeobachter.Text = "Beobachter (+)"
                ToolTip.SetToolTip(lblBeobachter, _Beobachtung.Zusatz_WeitereBeobachter.Trim)
            Else
                lblBeobachter.Text = "Beobachter"
                ToolTip.SetToolTip(lblBeobachter, "")
            End If

            ' Optional combos are filled only when the view settings show them, when the field is
            ' required, or when the record is new. In every other case this call leaves that combo
            ' untouched.
            If Optionen.ViewControlSettings.IsDatumsgenauigkeit Or Beobachtung_IsNew Then CheckCombo(txtDatumsgenauigkeit, _Beobachtung.ID_GenauigkeitDatum)
            'basale Daten
            CheckCombo(txtBeobachter, _Beobachtung.GUID_Beobachter)
            If Optionen.ViewControlSettings.IsBestimmer Or Optionen.RequiredFields.Bestimmer Or Beobachtung_IsNew Then CheckCombo(txtBestimmer, _Beobachtung.GUID_Bestimmer)
            If Optionen.ViewControlSettings.IsSammlung Or Beobachtung_IsNew Then CheckCombo(txtSammlung, _Beobachtung.GUID_Sammlung)
            If Optionen.ViewControlSettings.IsQuelle Or Optionen.RequiredFields.Quelle Or Beobachtung_IsNew Then CheckCombo(txtQuelle, _Beobachtung.Quelle)
            If Optionen.ViewControlSettings.IsHerkunft Or Optionen.RequiredFields.Herkunft Or Beobachtung_IsNew Then CheckCombo(txtHerkunft, _Beobachtung.GUID_Herkunft)
            ' The boolean Flag_Service is turned into the string key "1" or "0" before it is
            ' matched against the Syncronisation combo.
            If Optionen.ViewControlSettings.IsSynchronisation Or Beobachtung_IsNew Then CheckCombo(txtSyncronisation, CStr(IIf(_Beobachtung.Flag_Service, "1", "0")))
            If Optionen.ViewControlSettings.IsHerausgabe Or Optionen.RequiredFields.Herausgabe Or Beobachtung_IsNew Then CheckCombo(txtHerausgabe, _Beobachtung.ID_Herausgabegenauigkeit)
            If Optionen.ViewControlSettings.IsVerwendung Or Optionen.RequiredFields.Verwendung Or Beobachtung_IsNew Then CheckCombo(txtVerwendung, _Beobachtung.ID_Verwendung)
            txtBemerkung.Text = _Beobachtung.Bemerkung

            Application.AddApplicationLog("Beobachtung", "RefreshData", "Allgemeine Daten", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now


            'Literaturangaben aktualisieren
            RefreshDataLiteratur()

            Application.AddApplicationLog("Beobachtung", "RefreshData", "Literaturangaben", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

            'Ortswechsel?
            If _Fundpunkt Is Nothing Then
                ' _Fundpunkt is created lazily. After that, SetNewFundpunkt runs only when the
                ' stored X or Y differs from the record's WGS84 coordinates (SRID 4326), so an
                ' unchanged location is not reset.
                _Fundpunkt = New NORNERIO.MultiBaseCS.BaseClasses.clsFundpunkt()
            End If
            If _Fundpunkt.X <> _Beobachtung.xWGS84 OrElse _Fundpunkt.Y <> _Beobachtung.yWGS84 Then _Fundpunkt.SetNewFundpunkt(_Beobachtung.xWGS84, _Beobachtung.yWGS84, 4326)
            ' These fields keep the location link and base-location flag that the rest of the
            ' control works with, for example GUID_Ort in RefreshMap.
            _GUID_Ort = _Beobachtung.GUID_Ort
            _Flag_Basisort = _Beobachtung.Flag_Basisort

            ' Place number and synonyms are read from tblGeometrie only when the record is linked
            ' to a place and the synonym/number view is enabled. NZ turns a database null into "".
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) AndAlso Optionen.ViewControlSettings.IsSynonymeNummer Then
                ' Two separate DLookups run against the same GUID_Ort filter: one for Nummer, one
                ' for Synonyme.
                strX = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.Database.DLookup("Nummer", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Beobachtung.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), ""))
                strY = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.Database.DLookup("Synonyme", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Beobachtung.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), ""))
            Else
                strX = ""
                strY = ""
            End If
            'Ortsangaben aktualisieren
            RefreshDataOrt(_Beobachtung.Ortsbezeichnung,
                           _Beobachtung.xWGS84,
                           _Beobachtung.yWGS84,
                           _Beobachtung.ID_Toleranz,
                           _Beobachtung.MTB,
                           _Beobachtung.MTBQ_Text,
                           _Beobachtung.Raster,
                           _Beobachtung.LAEACellCode,
                           _Beobachtung.LAEARaster,
                           _Beobachtung.LAEA1CellCode,
                           _Beobachtung.Region,
                           _Beobachtung.Hoehe,
                           _Beobachtung.Biotop,
                           strY,
                           strX
                           )

            Application.AddApplicationLog("Beobachtung", "RefreshData", "Ortsinformationen", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now


            'Artinformationen aktualisieren
            CheckCombo(txtArt, _Beobachtung.ID_Art)
            ' Each special species kind passes its own detail value to CheckComboArtExtended. The
            ' three checks are independent, so more than one can run for the same record.
            If _Beobachtung.IsDummyArt Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.Detail_DummyArt)
            If _Beobachtung.IsNegativnachweis Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_Negativnachweis)
            If _Beobachtung.IsNichtKartiert Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_NichtKartiert)

            Application.AddApplicationLog("Beobachtung", "RefreshData", "Artenauswahl", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

            'Basis
            CheckCombo(txtNachweistyp, _Beobachtung.ID_Nachweistyp)
            Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Nachweistyp", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

            CheckCombo(txtAlter, _Beobachtung.ID_Alter)
            Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Alter", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now
            CheckCombo(txtVerhalten, _Beobachtung.ID_Verhalten)
            Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Verhalten", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now
            CheckCombo(txtReproduktion, _Beobachtung.ID_Reproduktion)
            Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Reproduktion", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

            bFlag = False
            ' bFlag is reused here. It becomes True only when the species combo holds a number and
            ' IsFledermaus confirms it. The roost-type combo is filled only in that case, and only
            ' when the Allochthonie view setting is on or the record is new.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then bFlag = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsFledermaus(CInt(txtArt.Value), _App)
            If bFlag Then
                If Optionen.ViewControlSettings.IsAllochthonie Or Beobachtung_IsNew Then
                    CheckCombo(txtQuartier, _Beobachtung.ID_Quartiertyp)
                    Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Quartiertyp", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                    T = Now
                End If
            End If

            If Optionen.ViewControlSettings.IsEinheit Or Optionen.RequiredFields.Einheit Or Beobachtung_IsNew Then
                CheckCombo(txtEinheit, _Beobachtung.ID_Einheit)
                Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Einheit", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                T = Now
            End If
            ' The Nachweissicherheit combo is filled only when IsShowNachweissicherheit is True.
            If IsShowNachweissicherheit Then
                CheckCombo(txtNachweissicherheit, _Beobachtung.ID_Nachweissicherheit)
                Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Nachweissicherheit", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                T = Now
            End If

            ' This check uses the control's ID_Kategorie, whereas the count section further down
            ' uses _Beobachtung.ID_Kategorie. Substrat and Substratzustand flags come from the
            ' settings only for plants and fungi; every other category gets False for both.
            Select Case ID_Kategorie
                Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                    bFlag = Optionen.ViewControlSettings.IsSubstrat
                    bFlag_2 = Optionen.ViewControlSettings.IsSubstratzustand
                Case Else
                    bFlag = False
                    bFlag_2 = False
            End Select
            ' A new record forces the Substrat combo to be filled regardless of category.
            If bFlag Or Beobachtung_IsNew Then
                CheckCombo(txtSubstrat, _Beobachtung.ID_Substrat)
                Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Substrat", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                T = Now
            End If
            ' Substratzustand has no new-record override, so it stays untouched for non-plant,
            ' non-fungus categories even on new records.
            If bFlag_2 Then
                CheckCombo(txtSubstratzustand, _Beobachtung.ID_Substratzustand)
                Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Substratzustand", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                T = Now
            End If

            ' Same category test as above, this time for the Traegerbaum and Deckungsgrad
            ' settings.
            Select Case ID_Kategorie
                Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                    bFlag = Optionen.ViewControlSettings.IsTraegerbaum
                    bFlag_2 = Optionen.ViewControlSettings.IsDeckungsgrad
                Case Else
                    bFlag = False
                    bFlag_2 = False
            End Select
            ' Traegerbaum has no new-record override.
            If bFlag Then
                CheckCombo(txtTraegerbaum, _Beobachtung.ID_Traegerbaum)
                Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Traegerbaum", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                T = Now
            End If
            ' Deckungsgrad is forced for new records, the reverse of the Substrat/Substratzustand
            ' pair.
            If bFlag_2 Or Beobachtung_IsNew Then
                CheckCombo(txtDeckungsgrad, _Beobachtung.ID_Deckungsgrad)
                Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Deckungsgrad", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                T = Now
            End If

            If Optionen.ViewControlSettings.IsQualitaet Or Optionen.RequiredFields.Qualitaet Or Beobachtung_IsNew Then
                CheckCombo(txtQualitaet, _Beobachtung.ID_Qualitaet)
                Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Qualitaet", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
                T = Now
            End If
            ' The checkbox is set for every record, independent of any view setting.
            chkAllochthonie.Checked = _Beobachtung.Allochthonie

            'Anzahl-
            CheckAnzahl(_Beobachtung.AnzahlMin, _Beobachtung.AnzahlMax, _Beobachtung.ID_GenauigkeitAnzahl)
            Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckAnzahl: Anzahl", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now
            ' ID_GenauigkeitAnzahl goes both into CheckAnzahl above and into its own combo.
            CheckCombo(txtGenauigkeitAnzahl, _Beobachtung.ID_GenauigkeitAnzahl)
            Application.AddApplicationLog("Beobachtung", "RefreshData", "CheckCombo: Genauigkeit Anzahl", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

            ' For plants and fungi the two count boxes are reused to show flowering and
            ' non-flowering counts. Other categories show male and female counts. Both boxes are
            ' cleared first, so a count without a value appears empty.
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                    txtAnzahlMaennlich.Value = ""
                    txtAnzahlWeiblich.Value = ""
                    If _Beobachtung.AnzahlBluehend.HasValue Then txtAnzahlMaennlich.Value = _Beobachtung.AnzahlBluehend.Value.ToString
                    If _Beobachtung.AnzahlNichtBluehend.HasValue Then txtAnzahlWeiblich.Value = _Beobachtung.AnzahlNichtBluehend.Value.ToString
                Case Else
                    txtAnzahlMaennlich.Value = ""
                    txtAnzahlWeiblich.Value = ""
                    If _Beobachtung.AnzahlMaennlich.HasValue Then txtAnzahlMaennlich.Value = _Beobachtung.AnzahlMaennlich.Value.ToString
                    If _Beobachtung.AnzahlWeiblich.HasValue Then txtAnzahlWeiblich.Value = _Beobachtung.AnzahlWeiblich.Value.ToString
            End Select
            txtDetails.Value = _Beobachtung.AnzahlDetails


            Application.AddApplicationLog("Beobachtung", "RefreshData", "Artspezifische Angaben", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now


            ' All detail panels are refreshed, in contrast to SearchArt, which refreshes only the
            ' species info.
            RefreshDetailInfos(eDetailModus.Alle)
            Application.AddApplicationLog("Beobachtung", "RefreshData", "RefreshDetailInfos", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

            SetCheckRefItemsValid()
            Application.AddApplicationLog("Beobachtung", "RefreshData", "SetCheckRefItemsValid", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

            ' The lock flag is reset and then set only when LockItems reports GUID_Daten as
            ' locked. RefreshEnabled runs afterwards and therefore sees the current lock state.
            _IsLocked = False
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then _IsLocked = True

            'UnDo neu starten
            _UnDo.ClearItems(cRegistryName)

            RefreshEnabled()

            RefreshBackColors()

            ' Stopping before Start restarts the countdown. Repeated calls to RefreshData
            ' therefore push the map timer's tick back by a full TimerMapInterval each time.
            _TimerMap.Stop()
            _TimerMap.Interval = TimerMapInterval
            _TimerMap.Start()

            Application.AddApplicationLog("Beobachtung", "RefreshData", "RefreshEnabled", "Zeitverbrauch: " + Math.Round((Now - T).TotalMilliseconds / 1000, 4).ToString + " sec")
            T = Now

        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the find spot on one of two map panels and hides the other.
    ''' </summary>
    Public Sub RefreshMap(Optional ByVal ForcePadding As Boolean = False)
        Dim bFlag As Boolean


        ' bFlag is True only when _Fundpunkt exists and reports coordinates.
        bFlag = True
        If _Fundpunkt Is Nothing Then
            bFlag = False
        Else
            If Not _Fundpunkt.HasCoordinates Then bFlag = False
        End If

        ' The web tile map is used only when it is enabled and a point with coordinates exists.
        ' Otherwise the overview map is shown, with a marker only if coordinates exist.
        If IsShowWebTileMap And bFlag Then
            panWebTileServer.Visible = True
            panOverviewMap.Visible = False

            ' Overlays are cleared first, so only the current observation is drawn before zooming
            ' to it.
            With GMapViewer
                .ClearOverlays()
                ' The place GUID is attached to the marker when the observation is linked to a
                ' place. Otherwise an empty string is passed.
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                    .AddBeobachtung(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, Nothing)
                Else
                    .AddBeobachtung(_Fundpunkt.X, _Fundpunkt.Y, "", Nothing)
                End If
                .ZoomToGeometries()
                .RefreshMap(False, False)
            End With
        Else
            panWebTileServer.Visible = False
            panOverviewMap.Visible = True

            With OverViewMap
                .IsShowContextMenu = False
                .IsShowRaster = False
                .Fundpunkt_Visible = True
                ' Without coordinates the overview map is still refreshed, but no new point
                ' position is set.
                If bFlag Then .Fundpunkt_SetNew(_Fundpunkt.X, _Fundpunkt.Y)
                .RefreshMap(False)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens the species search dialog and applies a new species only when it differs from the
    ''' current one.
    ''' </summary>
    Public Sub SearchArt()
        'Artauswahl anzeigen
        Dim frmArtSearch As frmSearchArt
        Dim lNewArt As Integer = 0
        Dim lID_Art As Integer = 0

        ' Does nothing when the observation cannot be edited.
        If Not CanEditBeobachtung Then Exit Sub

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The search form is created once, registered in _App.Objects, and reused on later calls.
        ' Its properties are therefore set anew each time.
        If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
            'Objekt erstellen
            frmArtSearch = New frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, frmArtSearch)
        End If

        frmArtSearch = DirectCast(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), frmSearchArt)

        With frmArtSearch
            .UseFilterArtentyp = True
            .CanSearchChilds = False
            ' The search is limited to the observation's category, and that category cannot be
            ' changed in the dialog.
            .Kategorie_Init = _Beobachtung.ID_Kategorie
            .Kategorie_Locked = True
            ' Dummy species, negative-record and not-mapped entries are excluded from the search.
            .Include_DummyArt = False
            .Include_Negativnachweis = False
            .Include_NichtKartiert = False
            .Root_SystemCode = ""
            .Root_Gruppe = 0
            ' A root group is set only for new records with a positive _New_ID_Gruppe. Otherwise
            ' Root_Gruppe stays 0.
            If Beobachtung_IsNew Then
                If _New_ID_Gruppe > 0 Then .Root_Gruppe = _New_ID_Gruppe
            End If
            .MultiSelect = False


            .RefreshForm()

            Cursor.Current = System.Windows.Forms.Cursors.Default

            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
                ' Cancelling, or choosing the species that is already selected, leaves lNewArt at
                ' 0, and the method then exits.
                If Not .Selected_ID_Art = txtArt.Value Then lNewArt = .Selected_ID_Art
            End If
        End With


        If lNewArt = 0 Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        'Systematischer Wechsel?
        lID_Art = _App.NetObjects.Functions.CheckSelectedArt(_App, lNewArt)
        ' CheckSelectedArt may map the chosen ID to another species ID. The returned ID replaces
        ' the selection.
        If Not lID_Art = lNewArt Then
            lNewArt = lID_Art
        End If

        CheckCombo(txtArt, CStr(lNewArt))
        ' Passing an empty detail resets the extended species selection for the new species.
        CheckComboArtExtended(lNewArt, "")
        ' Only the species-related detail info is refreshed, followed by colours and design.
        RefreshDetailInfos(eDetailModus.InfoArt)


        RefreshBackColors()
        RefreshDesign()

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Opens the place search dialog and links the chosen place to the observation in the mode
    ''' selected in that dialog.
    ''' </summary>
    Public Sub SearchOrt()
        Dim strGUID As String = ""

        'Prüfen ob Objekt existiert? Wenn nicht erstellen
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' Does nothing without a database connection or when the observation cannot be edited.
        If Not CanEditBeobachtung Then Exit Sub

        With SearchOrte
            .IsShowVerknuepfungsmodus = True
            If .ShowDialog() = DialogResult.OK Then
                ' A place is taken only when exactly one GUID is selected. Zero or several
                ' selections change nothing.
                If .Selected_GUIDs_Ort.Count = 1 Then strGUID = .Selected_GUIDs_Ort(0).ToString
            End If
        End With

        ' In Ortszuordnung and Basisort mode the place is linked, and the second argument marks
        ' whether it is a base location. In NurWerte mode only the place's values are taken over
        ' via Set_GUID_Ort_Data.
        If Not strGUID.Trim = "" Then
            'GUID eintragen?
            Select Case SearchOrte.Verknuepfungsmodus
                Case clsEnums.eVerknuepfungsmodus.Ortszuordnung
                    Set_GUID_Ort(strGUID, False, True)
                Case clsEnums.eVerknuepfungsmodus.Basisort
                    Set_GUID_Ort(strGUID, True, True)
                Case clsEnums.eVerknuepfungsmodus.NurWerte
                    Set_GUID_Ort_Data(strGUID)
            End Select
        End If
    End Sub


#End Region

End Class
