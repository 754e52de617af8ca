' Switches the visible page of the place editing form and keeps its fields, ribbon and footer in
' step with the options and the user's edit rights. SelectPage hides every page holder, prepares
' and refreshes the chosen page, and shows it through ZeigeSeite and Halter. It then calls
' RefreshDesign and RefreshButtons. RefreshDesign falls back to the Grunddaten page when the
' options have switched the current page off, which re-enters SelectPage, and it also sets field
' visibility. RefreshButtons works out read-only and button states from CanEdit, the place's
' Ortstyp membership and existing FFH assessments, then updates the ribbon, the lock group, the
' footer and the embedded sub-controls.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraLayout

Namespace DevEx

    Partial Public Class frmEditOrt
        Inherits DevExpress.XtraBars.Ribbon.RibbonForm

        ''' <summary>
        ''' Makes nSeite the single visible page, loads its data, and then re-applies design and
        ''' button states for it.
        ''' </summary>
        Private Sub SelectPage(nSeite As ePages)
            ' Stored before anything else because RefreshDesign and RefreshButtons read _Seite to
            ' decide on the fallback page and the control states.
            _Seite = nSeite

            ' Every page is hidden first, so that only the page shown below remains visible.
            ' Halter hides the wrapper control when one is registered, or the page itself when
            ' none is.
            Halter(layGrunddaten).Visible = False
            Halter(layWeitereDaten).Visible = False
            Halter(layHabitatdaten).Visible = False
            Halter(layFFHMonitoring).Visible = False

            ' The sub-control pages are hidden on the control itself, while ZeigeSeite later shows
            ' them through Halter.
            Gebiete_Journal.Visible = False
            Gebiete_TimeLine.Visible = False
            Gebiete_ShapeData.Visible = False
            Gebiete_Ortstypen.Visible = False
            Gebiete_Regionen.Visible = False

            Select Case nSeite
                ' The three journal pages share one Gebiete_Journal control. ID_JournalTyp must be
                ' set before RefreshGrid so that the grid loads the entries of the matching type.
                Case ePages.Gefaehrdungen
                    Gebiete_Journal.ID_JournalTyp = eOrtJournalType.Gefaehrdungen
                    Gebiete_Journal.RefreshGrid()
                    ZeigeSeite(Gebiete_Journal)

                Case ePages.Konflikte
                    Gebiete_Journal.ID_JournalTyp = eOrtJournalType.Konflikte
                    Gebiete_Journal.RefreshGrid()
                    ZeigeSeite(Gebiete_Journal)
                Case ePages.Massnahmen
                    Gebiete_Journal.ID_JournalTyp = eOrtJournalType.Massnahmen
                    Gebiete_Journal.RefreshGrid()
                    ZeigeSeite(Gebiete_Journal)
                ' Grid-based pages refresh their own data before being shown.
                Case ePages.TimeLine
                    Gebiete_TimeLine.RefreshGrid()
                    ZeigeSeite(Gebiete_TimeLine)
                Case ePages.ShapeData
                    Gebiete_ShapeData.RefreshData()
                    ZeigeSeite(Gebiete_ShapeData)
                Case ePages.Ortstypen
                    Gebiete_Ortstypen.RefreshData()
                    ZeigeSeite(Gebiete_Ortstypen)
                Case ePages.Regionen
                    Gebiete_Regionen.RefreshData(False)
                    ZeigeSeite(Gebiete_Regionen)
                ' The layout pages are shown first and then filled by the form's own RefreshData,
                ' the reverse of the order used for the sub-control pages.
                Case ePages.WeitereDaten
                    ZeigeSeite(layWeitereDaten)
                    RefreshData()
                Case ePages.Habitatdaten
                    ZeigeSeite(layHabitatdaten)
                    RefreshData()
                Case ePages.FFHMonitoring
                    ZeigeSeite(layFFHMonitoring)
                    RefreshData()
                ' Covers Grunddaten and any other page value, so an unknown page always ends on
                ' the basic data layout.
                Case Else
                    ZeigeSeite(layGrunddaten)
                    RefreshData()
            End Select

            ' RefreshDesign can call SelectPage(Grunddaten) again when the current page is
            ' disabled. In that case the inner call finishes completely before RefreshButtons runs
            ' here, so RefreshButtons runs twice.
            RefreshDesign()
            RefreshButtons()

        End Sub

        ''' <summary>
        ''' Shows a page by way of its holder, so that a wrapped page becomes visible together with
        ''' its wrapper.
        ''' </summary>
        Private Sub ZeigeSeite(Seite As Control)
            With Halter(Seite)
                .Visible = True
                ' BringToFront puts the holder on top of its siblings in the z-order, so it covers
                ' any other page in the same area.
                .BringToFront()
            End With

        End Sub

        ''' <summary>
        ''' Looks the control up in _Huellen and returns its registered wrapper. A control without
        ''' an entry is its own holder, so callers can treat wrapped and unwrapped pages the same
        ''' way.
        ''' </summary>
        Private Function Halter(Seite As Control) As Control
            Dim co As Control = Nothing
            If _Huellen.TryGetValue(Seite, co) Then
                Return co
            Else
                Return Seite
            End If
        End Function

        ''' <summary>
        ''' Maps only the four layout pages to their layout controls. Every other page value returns
        ''' Nothing, which callers must expect.
        ''' </summary>
        Private Function SeitenLayout(nSeite As ePages) As Control
            Select Case nSeite
                Case ePages.Grunddaten
                    Return layGrunddaten
                Case ePages.WeitereDaten
                    Return layWeitereDaten
                Case ePages.Habitatdaten
                    Return layHabitatdaten
                Case ePages.FFHMonitoring
                    Return layFFHMonitoring
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Navigation list handler. Only ListItem entries with a non-null Tag switch the page, and
        ''' the Tag is passed on as the page value. Any other selection is ignored.
        ''' </summary>
        Private Sub lstBereich_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstBereich.SelectedIndexChanged
            If TypeOf (lstBereich.SelectedItem) Is ListItem Then
                Dim liTag As ListItem
                liTag = lstBereich.SelectedItem
                If liTag.Tag IsNot Nothing Then
                    SelectPage(liTag.Tag)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Applies the options to the form: the side panel, fallback from disabled pages, field
        ''' visibility, and required-field marking. Does nothing until _App is set.
        ''' </summary>
        Private Sub RefreshDesign()
            If _App Is Nothing Then Exit Sub

            ' The second split panel is shown or hidden according to IsShowZusatzfelder.
            SplitContainer_Main.Panel2Zeigen(IsShowZusatzfelder)

            'Ungültige Seite auf eine gültige ausweichen
            If _App.Optionen.ViewControlSettingsOrte.IsShowAdditionalFields = False Then
                ' The recursive SelectPage call sets _Seite to Grunddaten. None of the later
                ' checks match that page, so the recursion ends after one level.
                If _Seite = ePages.WeitereDaten Then
                    SelectPage(ePages.Grunddaten)
                End If
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteTimeLine = False Then
                If _Seite = ePages.TimeLine Then
                    SelectPage(ePages.Grunddaten)
                End If
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteRegionen = False Then
                If _Seite = ePages.Regionen Then
                    SelectPage(ePages.Grunddaten)
                End If
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteShapeData = False Then
                If _Seite = ePages.ShapeData Then
                    SelectPage(ePages.Grunddaten)
                End If
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteHabitat = False Then
                If _Seite = ePages.Habitatdaten Then
                    SelectPage(ePages.Grunddaten)
                End If
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteFFH = False Then
                If _Seite = ePages.FFHMonitoring Then
                    SelectPage(ePages.Grunddaten)
                End If
            End If

            ' All three journal pages share this single option, so disabling it sends any of them
            ' back to Grunddaten.
            If _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = False Then
                Select Case _Seite
                    Case ePages.Gefaehrdungen, ePages.Konflikte, ePages.Massnahmen
                        SelectPage(ePages.Grunddaten)
                End Select
            End If

            'Nur sichtbare Elemente anzeigen...
            Zeige(itemBetreuer, _App.Optionen.ViewControlSettingsOrte.IsBetreuer)
            ' Each Zeige call toggles one layout item in the Grunddaten and WeitereDaten layouts
            ' to match its option flag.
            Zeige(itemEigentuemer, _App.Optionen.ViewControlSettingsOrte.IsEigentuemer)
            Zeige(itemPaechter, _App.Optionen.ViewControlSettingsOrte.IsPaechter)
            Zeige(itemLandschaftstyp, _App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp)
            Zeige(itemNaturraum, _App.Optionen.ViewControlSettingsOrte.IsNaturraum)
            Zeige(itemGewaesser, _App.Optionen.ViewControlSettingsOrte.IsGewaesser)
            Zeige(itemGewaessertyp, _App.Optionen.ViewControlSettingsOrte.IsGewaessertyp)
            Zeige(itemEinzugsgebiet, _App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet)
            Zeige(itemKastentyp, _App.Optionen.ViewControlSettingsOrte.IsKastentyp)
            Zeige(itemKastennummer, _App.Optionen.ViewControlSettingsOrte.IsKastennummer)
            Zeige(itemOrtsstatus, _App.Optionen.ViewControlSettingsOrte.IsOrtsstatus)
            ' The valid-from and valid-to items share the IsGueltigkeit flag, so they always
            ' appear or disappear together.
            Zeige(itemGueltigAb, _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit)
            Zeige(itemGueltigBis, _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit)
            Zeige(itemSchutzwuerdigkeit, _App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit)
            Zeige(itemBiberrevierdetail, _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail)
            Zeige(itemSynchronisation, _App.Optionen.ViewControlSettingsOrte.IsSynchronisation)

            ' Required-field marking is re-applied last, after visibility has changed.
            RefreshPflichtfelder()
        End Sub

        ''' <summary>
        ''' Public, so it can be re-run on its own when the marking option changes. Only
        ''' txtOrtsbezeichnung is marked here.
        ''' </summary>
        Public Sub RefreshPflichtfelder()
            If _App Is Nothing Then Exit Sub

            Pflichtfelder.Kennzeichnen(txtOrtsbezeichnung, _App.Optionen.ViewSettings.IsMarkRequiredControls)
        End Sub

        ''' <summary>
        ''' Sets the layout item to Always or Never visible and mirrors the state on the hosted
        ''' control, so a hidden item does not leave its editor visible. Items without a control
        ''' only change their layout visibility.
        ''' </summary>
        Private Shared Sub Zeige(Element As LayoutControlItem, Sichtbar As Boolean)
            If (Sichtbar = True) Then
                Element.Visibility = Utils.LayoutVisibility.Always
            Else
                Element.Visibility = Utils.LayoutVisibility.Never
            End If

            If Element.Control IsNot Nothing Then
                Element.Control.Visible = Sichtbar
            End If
        End Sub

        ''' <summary>
        ''' Derives every edit, button and ribbon state from CanEdit and the place data. It exits
        ''' without changes until the ribbon helper exists.
        ''' </summary>
        Private Sub RefreshButtons()
            Dim blnCanEdit As Boolean
            Dim blnVerbund As Boolean = False
            Dim bln_NO2000 As Boolean = False

            If _OrtRibbon Is Nothing Then Exit Sub

            ' CanEdit is read once, so every control below is judged against the same value.
            blnCanEdit = CanEdit
            txtOrtsbezeichnung.IsReadOnly = Not blnCanEdit

            txtSynonyme.IsReadOnly = Not blnCanEdit

            txtNummer.IsReadOnly = Not blnCanEdit
            txtHoehe.IsReadOnly = Not blnCanEdit
            txtToleranz.IsReadOnly = Not blnCanEdit
            txtQualitaet.IsReadOnly = Not blnCanEdit
            txtRegion.IsReadOnly = Not blnCanEdit
            txtBiotop.IsReadOnly = Not blnCanEdit
            txtBemerkung.IsReadOnly = Not blnCanEdit


            ' WeitereDaten editors are only updated while that layout is visible. Editors on
            ' hidden pages keep their old state until the page is shown and SelectPage runs this
            ' again.
            If layWeitereDaten.Visible = True Then

                txtGewaessertyp.IsReadOnly = Not blnCanEdit
                txtBetreuer.IsReadOnly = Not blnCanEdit
                txtPaechter.IsReadOnly = Not blnCanEdit
                txtEigentuemer.IsReadOnly = Not blnCanEdit
                txtLandschaftstyp.IsReadOnly = Not blnCanEdit
                txtKastentyp.IsReadOnly = Not blnCanEdit
                txtKastennummer.IsReadOnly = Not blnCanEdit
                txtGewaesser.IsReadOnly = Not blnCanEdit

                txtNaturraum.IsReadOnly = Not blnCanEdit
                txtEinzugsgebiet.IsReadOnly = Not blnCanEdit
                txtOrtsstatus.IsReadOnly = Not blnCanEdit

                txtBiberrevierdetail.IsReadOnly = Not blnCanEdit

                txtSchutzwuerdigkeit.IsReadOnly = Not blnCanEdit

                txtSynchronisation.IsReadOnly = Not blnCanEdit

                ' Date editors take the flag through Properties.ReadOnly instead of IsReadOnly.
                txtGueltigAb.Properties.ReadOnly = Not blnCanEdit
                txtGueltigBis.Properties.ReadOnly = Not blnCanEdit

            End If

            If layHabitatdaten.Visible = True Then
                txtHerkunftsbezeichnung.IsReadOnly = Not blnCanEdit
                txtHerkunftsbezeichnung.IsButtonEnabled = blnCanEdit
                ' txtArt never accepts typed input, but its button is still enabled when editing
                ' is allowed.
                txtArt.IsReadOnly = True
                txtArt.IsButtonEnabled = blnCanEdit
                txtBearbeiter.IsReadOnly = Not blnCanEdit
                txtDatum.Properties.ReadOnly = Not blnCanEdit
                txtPflanzengesellschaft.IsReadOnly = Not blnCanEdit
                txtPflanzengesellschaftSonstige.IsReadOnly = Not blnCanEdit
                txtWasserhaushalt.IsReadOnly = Not blnCanEdit
                txtLichtverhaeltnisse.IsReadOnly = Not blnCanEdit
                txtAusgangsgestein.IsReadOnly = Not blnCanEdit
                txtNutzung.IsReadOnly = Not blnCanEdit
                txtNutzungBemerkung.IsReadOnly = Not blnCanEdit
                txtNutzungIntensitaet.IsReadOnly = Not blnCanEdit
                txtVerteilungDerArt.IsReadOnly = Not blnCanEdit
                txtExposition.IsReadOnly = Not blnCanEdit
                txtInklination.IsReadOnly = Not blnCanEdit
                txtLagebeschreibung.IsReadOnly = Not blnCanEdit
                txtBeeintraechtigung.IsReadOnly = Not blnCanEdit
                txtGefaehrdungSonstige.IsReadOnly = Not blnCanEdit
            End If

            If layFFHMonitoring.Visible = True Then
                ' Both flags stay False when no place is loaded, which locks all FFH fields below.
                If _Ort IsNot Nothing Then
                    ' Ortstyp_Contains receives a comma-separated list of Ortstyp codes. This
                    ' check includes SMP and drives only the period checkboxes. Example: a place
                    ' that is only of type SMP gets blnVerbund True but bln_NO2000 False.
                    If _App.NetObjects.Functions.Ortstyp_Contains(_Ort.GUID_Ort, _App, CInt(clsEnums.eOrtstyp.NO2000).ToString & "," & CInt(clsEnums.eOrtstyp.Verbund).ToString & "," & CInt(clsEnums.eOrtstyp.SMP).ToString) = True Then
                        ' A place with an empty GUID_Ort never gets FFH editing, even when CanEdit
                        ' is True.
                        blnVerbund = If(GUID_Ort.Trim = "", False, blnCanEdit)
                    End If
                    If _App.NetObjects.Functions.Ortstyp_Contains(_Ort.GUID_Ort, _App, CInt(clsEnums.eOrtstyp.NO2000).ToString & "," & CInt(clsEnums.eOrtstyp.Verbund).ToString) = True Then
                        bln_NO2000 = If(GUID_Ort.Trim = "", False, blnCanEdit)
                    End If
                End If

                If txtIDOrtFFHBFN.Value.Trim = "" Then
                    txtIDOrtFFHBFN.ButtonToolTip = "Ortskennung BfN erzeugen"
                Else
                    txtIDOrtFFHBFN.ButtonToolTip = "Ortskennung BfN bearbeiten"
                End If
                ' Three cases for the BfN key: NO2000 rights with no key allow typing and the
                ' button; NO2000 rights with a key allow only the button; otherwise both are
                ' locked.
                If bln_NO2000 = True AndAlso txtIDOrtFFHBFN.Value.Trim = "" Then
                    txtIDOrtFFHBFN.IsReadOnly = False
                    txtIDOrtFFHBFN.IsButtonEnabled = True
                ElseIf bln_NO2000 = True AndAlso txtIDOrtFFHBFN.Value.Trim <> "" Then
                    txtIDOrtFFHBFN.IsButtonEnabled = True
                    txtIDOrtFFHBFN.IsReadOnly = True
                Else
                    txtIDOrtFFHBFN.IsReadOnly = True
                    txtIDOrtFFHBFN.IsButtonEnabled = False
                End If

                txtIDOrtFFHLand.IsReadOnly = Not bln_NO2000
                txtFlaechengroesse.IsReadOnly = Not bln_NO2000
                txtFlaechengroesseUF.IsReadOnly = Not bln_NO2000
                txtLageFFHGebiet.IsReadOnly = Not bln_NO2000
                txtMonitoringProjekt.IsReadOnly = Not bln_NO2000
                txtLagebeschreibungFFH.IsReadOnly = Not bln_NO2000
                txtBundesmonitoring.IsReadOnly = Not bln_NO2000
                txtLandesmonitoring.IsReadOnly = Not bln_NO2000
                txtErloschen.IsReadOnly = Not bln_NO2000
                txtErsatzzeitpunkt.Properties.ReadOnly = Not bln_NO2000
                ' Both Kennung fields are always read-only for typing, but their buttons follow
                ' bln_NO2000.
                txtKennungErsatzflaeche.IsReadOnly = True
                txtVerlustzeitpunkt.Properties.ReadOnly = Not bln_NO2000
                txtZusatzinfosVerlust.IsReadOnly = Not bln_NO2000
                txtVerlustgruende.IsReadOnly = Not bln_NO2000
                txtKennungUrsprungsflaeche.IsReadOnly = True

                txtBundesmonitoring.IsButtonEnabled = bln_NO2000
                txtLandesmonitoring.IsButtonEnabled = bln_NO2000
                txtLageFFHGebiet.IsButtonEnabled = bln_NO2000
                txtFlaechengroesse.IsButtonEnabled = bln_NO2000
                txtFlaechengroesseUF.IsButtonEnabled = bln_NO2000
                txtErloschen.IsButtonEnabled = bln_NO2000
                txtKennungErsatzflaeche.IsButtonEnabled = bln_NO2000
                txtVerlustgruende.IsButtonEnabled = bln_NO2000
                txtKennungUrsprungsflaeche.IsButtonEnabled = bln_NO2000

                ' Assessment-period checkboxes 3 to 7 follow the broader Verbund/SMP flag instead
                ' of bln_NO2000.
                chkFFHZeitraum3.Enabled = blnVerbund
                chkFFHZeitraum4.Enabled = blnVerbund
                chkFFHZeitraum5.Enabled = blnVerbund
                chkFFHZeitraum6.Enabled = blnVerbund
                chkFFHZeitraum7.Enabled = blnVerbund

                'Art oder LRT
                If bln_NO2000 = True Then
                    If CInt(Wert(txtIDArtFFHBFN)) > 0 Then
                        txtIDLRTFFHBFN.IsReadOnly = True
                        txtIDLRTFFHBFN.IsButtonEnabled = False
                        ' DCount counts tblFFHBewertung rows for this place and species. If at
                        ' least one assessment exists, the species key is frozen so that those
                        ' rows keep their reference.
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHBewertung", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & CInt(Wert(txtIDArtFFHBFN)), 0, Nothing, True) > 0 Then
                            txtIDArtFFHBFN.IsReadOnly = True
                            txtIDArtFFHBFN.IsButtonEnabled = False
                        Else
                            txtIDArtFFHBFN.IsReadOnly = Not bln_NO2000
                            txtIDArtFFHBFN.IsButtonEnabled = bln_NO2000
                        End If
                    ElseIf CInt(Wert(txtIDLRTFFHBFN)) > 0 Then
                        txtIDArtFFHBFN.IsReadOnly = True
                        txtIDArtFFHBFN.IsButtonEnabled = False
                        ' The same freeze applies to the habitat type when tblFFHLRTBewertung
                        ' holds rows for this place and LRT.
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHLRTBewertung", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_LRT=" & CInt(Wert(txtIDLRTFFHBFN)), 0, Nothing, True) > 0 Then
                            txtIDLRTFFHBFN.IsReadOnly = True
                            txtIDLRTFFHBFN.IsButtonEnabled = False
                        Else
                            txtIDLRTFFHBFN.IsReadOnly = Not bln_NO2000
                            txtIDLRTFFHBFN.IsButtonEnabled = bln_NO2000
                        End If
                    Else
                        ' With neither key set, both are open for editing under NO2000 rights.
                        txtIDArtFFHBFN.IsReadOnly = Not bln_NO2000
                        txtIDLRTFFHBFN.IsReadOnly = Not bln_NO2000
                        txtIDArtFFHBFN.IsButtonEnabled = bln_NO2000
                        txtIDLRTFFHBFN.IsButtonEnabled = bln_NO2000
                    End If
                Else
                    txtIDArtFFHBFN.IsReadOnly = True
                    txtIDLRTFFHBFN.IsReadOnly = True

                    txtIDArtFFHBFN.IsButtonEnabled = False
                    txtIDLRTFFHBFN.IsButtonEnabled = False
                End If

                ' When the Verlustgruende value is 2250 the label reads Verbundfläche, and every
                ' other value reads Ersatzfläche. The ampersand marks the access-key letter.
                Select Case CInt(Wert(txtVerlustgruende))
                    Case 2250
                        itemKennungErsatzflaeche.Text = "Ortskennung (BfN) Verbund&fläche"
                    Case Else
                        itemKennungErsatzflaeche.Text = "Ortskennung (BfN) Ersatz&fläche"
                End Select

                itemKennungUrsprungsflaeche.Text = "Ortskennung (BfN) Ursprungs&fl."

            End If

            ' Runs after the WeitereDaten block and replaces its setting. Editing also requires
            ' CanEditFlagService on the loaded place.
            If _Ort IsNot Nothing Then
                txtSynchronisation.IsReadOnly = Not blnCanEdit OrElse _Ort.CanEditFlagService = False
            Else
                txtSynchronisation.IsReadOnly = Not blnCanEdit
            End If

            ' The geometry, coordinate and import items are enabled only when the place is
            ' editable.
            With _OrtRibbon
                .Item(clsOrtRibbon.eOrtRibbon.Hoehe_ermitteln) = blnCanEdit
                .Item(clsOrtRibbon.eOrtRibbon.Koordinaten_einfuegen) = blnCanEdit
                .Item(clsOrtRibbon.eOrtRibbon.Koordinaten_Assistent) = blnCanEdit
                .Item(clsOrtRibbon.eOrtRibbon.Koordinaten_loeschen) = blnCanEdit
                .Item(clsOrtRibbon.eOrtRibbon.Geometrie_loeschen) = blnCanEdit
                .Item(clsOrtRibbon.eOrtRibbon.Import_Shape) = blnCanEdit
                .Item(clsOrtRibbon.eOrtRibbon.Import_GPX) = blnCanEdit
                .Item(clsOrtRibbon.eOrtRibbon.Geometrie_digitalisieren) = blnCanEdit
                ' The log entry item ignores CanEdit. It needs a saved place (non-empty GUID), a
                ' loaded Ort and the Logbuch_erfassen user right.
                .Item(clsOrtRibbon.eOrtRibbon.Logbuch_erfassen) = If(GUID_Ort.Trim <> "" AndAlso Ort IsNot Nothing, _App.User.HasRights(eUserRights.Logbuch_erfassen, "", "", ""), False)
                .Angehakt(clsOrtRibbon.eOrtRibbon.Zusatzfelder) = IsShowZusatzfelder
            End With

            ' Each navigation item is visible only when the place holds a non-empty link to its
            ' original or its copy.
            If Ort IsNot Nothing Then
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Goto_Original) = (Ort.GUID_Ort_Original.Trim <> "")
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Goto_Copy) = (Ort.GUID_Ort_Copy.Trim <> "")
            Else
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Goto_Original) = False
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Goto_Copy) = False
            End If

            ' The advanced app type hides the import and digitise items, regardless of the enabled
            ' states set above.
            If _App.Version.AppType = eAppTypes.AppTypeAdvanced Then
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Import_Shape) = False
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Import_GPX) = False
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Geometrie_digitalisieren) = False
            End If

            ' The LANIS edition hides the height lookup, and every other edition shows it.
            Select Case _App.Version.AppEdition
                Case eAppEdition.LANIS
                    _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Hoehe_ermitteln) = False

                Case Else
                    _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Hoehe_ermitteln) = True
            End Select

            txtHoehe.IsButtonVisible = blnCanEdit

            ' Lock and official-place states are applied after the general ribbon states have been
            ' set.
            RefreshButtons_Aenderungsschutz()
            RefreshButtons_OffiziellerOrt()

            ' A read-only form disables OK and Apply and shows CanEditText in the footer label
            ' instead.
            With FormFooter
                .OKButtonEnabled = blnCanEdit
                .ApplyButtonEnabled = blnCanEdit
                .LabelVisible = Not blnCanEdit
                .LabelText = CanEditText
            End With

            ' Sub-controls refresh their own buttons only when their feature is enabled. Ortstypen
            ' is always refreshed.
            If _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme Then
                Gebiete_Journal.RefreshButtons()
            End If
            If _App.Optionen.ViewSettings.IsShowGebieteTimeLine Then
                Gebiete_TimeLine.RefreshButtons()
            End If
            If _App.Optionen.ViewSettings.IsShowGebieteRegionen Then
                Gebiete_Regionen.RefreshButtons()
            End If
            Gebiete_Ortstypen.RefreshButtons()
        End Sub

        ''' <summary>
        ''' Sets up the change-lock ribbon item for three cases: the place itself is locked, only
        ''' dependent items are locked, or nothing is locked. Unsaved places (empty GUID) leave the
        ''' ribbon untouched.
        ''' </summary>
        Private Sub RefreshButtons_Aenderungsschutz()
            Dim bln_KannBearbeiten As Boolean
            If _GUID_Ort.Trim = "" Then Exit Sub

            ' Changing the lock needs both the application-level AllowLockItems switch and the
            ' user's LockItems right.
            bln_KannBearbeiten = If(_App.UserRights.AllowLockItems, _App.User.HasRights(clsEnums.eUserRights.LockItems, "", "", ""), False)

            ' The lock item is always enabled. Whether it is visible and what it says depend on
            ' the branches below.
            _OrtRibbon.Item(clsOrtRibbon.eOrtRibbon.Locked_Ort) = True

            ' A locked place always shows the group as checked, whatever the user's rights. Only
            ' the tooltip changes to tell whether clicking can switch the lock off.
            If _App.NetObjects.LockItems.Item_Locked(_GUID_Ort) = True Then
                _OrtRibbon.GruppeSichtbar(clsOrtRibbon.eOrtRibbon.Gruppe_Aenderungsschutz) = True
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Locked_Ort) = True
                _OrtRibbon.Angehakt(clsOrtRibbon.eOrtRibbon.Locked_Ort) = True
                _OrtRibbon.KurzhilfeSymbolSetzen(clsOrtRibbon.eOrtRibbon.Locked_Ort, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BlockSizeAll))
                _OrtRibbon.Beschriftung(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Änderungsschutz" & vbNewLine & "aktiv"
                If bln_KannBearbeiten Then
                    _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Hier klicken, um den Änderungsschutz für den Ort auszuschalten."
                Else
                    _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Änderungsschutz aktiv"
                End If
            ElseIf _App.NetObjects.LockItems.Item_Childs_Locked(_GUID_Ort) = True Then
                _OrtRibbon.GruppeSichtbar(clsOrtRibbon.eOrtRibbon.Gruppe_Aenderungsschutz) = True
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Locked_Ort) = True
                _OrtRibbon.Angehakt(clsOrtRibbon.eOrtRibbon.Locked_Ort) = False
                _OrtRibbon.KurzhilfeSymbolSetzen(clsOrtRibbon.eOrtRibbon.Locked_Ort, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.ComponentsShow))
                _OrtRibbon.Beschriftung(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Änderungsschutz" & vbNewLine & " nicht aktiv (!)"
                If bln_KannBearbeiten Then
                    _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Es sind abhängige Beobachtungen im Änderungsschutz. Hier klicken, um den Änderungsschutz für den Ort einzuschalten."
                Else
                    _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Der Änderungsschutz für diesen Ort ist nicht aktiv," & vbNewLine & "es sind jedoch abhängige Beobachtungen geschützt."
                End If
            Else
                ' With no locks at all, the group and item appear only for users allowed to lock.
                ' Everyone else sees neither.
                _OrtRibbon.GruppeSichtbar(clsOrtRibbon.eOrtRibbon.Gruppe_Aenderungsschutz) = bln_KannBearbeiten
                _OrtRibbon.Angehakt(clsOrtRibbon.eOrtRibbon.Locked_Ort) = False
                _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Locked_Ort) = False
                _OrtRibbon.KurzhilfeSymbolSetzen(clsOrtRibbon.eOrtRibbon.Locked_Ort, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BlockSizeAll))
                If bln_KannBearbeiten Then
                    _OrtRibbon.Beschriftung(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Änderungsschutz" & vbNewLine & "nicht aktiv"
                    _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Locked_Ort) = "Hier klicken, um den Änderungsschutz für den Ort einzuschalten."
                    _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Locked_Ort) = True
                End If
            End If
        End Sub

    End Class

End Namespace
