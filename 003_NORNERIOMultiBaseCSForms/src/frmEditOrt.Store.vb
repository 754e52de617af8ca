' Copies the site editor's control values into the bound clsOrt and saves it. Store stops early
' when there is no site or no name, or when an existing site has no changes. It then writes the
' plain fields, geometry and section data, calls _Ort.Store, and only after that links a copy
' source, reloads the area grid, raises Ort_AddNew or Ort_Edit and writes the numbered detail
' values. It relies on form state prepared elsewhere: _NewGeometry, _NewX/_NewY, the delete flags,
' _GUID_Ort_Copy and the _DataLoaded_* flags. When a database admin saves a site whose child
' observations are locked, those locks are lifted for the save and restored on both the failure
' and the success path.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports DevExpress.XtraCharts


Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


#Region "Form-Functions"

    ''' <summary>
    ''' ReloadDetails False skips the final FFH error refresh and the extra grid reload for a new
    ''' site; every other step runs either way.
    ''' </summary>
    Private Sub Store(Optional ByVal ReloadDetails As Boolean = True)
        'Änderungen der Detaildaten übernehmen...
        Dim HasCorrections As Boolean = False
        ' True when the site has no usable GUID yet; it decides which event is raised and whether
        ' _GUID_Ort is updated after saving.
        Dim NeuerOrt As Boolean = False
        ' Set once the observation locks of this site's children were disabled, so the save can
        ' turn them back on whether it fails or succeeds.
        Dim HasUnlockChildCorrections As Boolean = False
        Dim RelatedOrt As clsOrt = Nothing

        ' With no bound site there is nothing to write back, so the method returns without any
        ' message.
        If Ort Is Nothing Then Exit Sub

        ' Open combo drop-downs are closed before their values are read below.
        Call CloseCombos()

        ' A name that is empty or only spaces cancels the save silently, so a site is never stored
        ' without a name.
        If txtOrtsbezeichnung.Value.Trim = "" Then Exit Sub


        Dim StoreText As String

        ' A GUID that is blank or equals the Guid.Empty text marks a site that has not been stored
        ' yet.
        If _Ort.GUID_Ort.Trim = "" OrElse _Ort.GUID_Ort.Trim = Guid.Empty.ToString Then
            'Neuer Ort...
            NeuerOrt = True
        End If

        If NeuerOrt = False Then
            ' An existing site is saved only if HasChanges reports a difference; a new site always
            ' counts as changed.
            HasCorrections = HasChanges()
        Else
            HasCorrections = True
        End If

        ' With nothing to save, an existing site still gets its area grid refreshed without a full
        ' reload, and Ort_Edit is raised so listeners update.
        If HasCorrections = False Then
            'Es lagen keine Änderungen vor...
            If NeuerOrt = False Then

                'GMapControl aktualisieren, in Bereich Einfügen-Funktionen wurde kein Ort gewählt...
                Gebiete_Details.RefreshGrid(False)

                RaiseEvent Ort_Edit(Ort)
            End If
            Exit Sub
        End If

        'Wenn der Ort Child-Verküpfungen aufweist, die gesperrt sind, die Sperrre aber nicht
        'prüfen, um das Update der Änderungen sicher zu stellen.
        If _App.NetObjects.LockItems.Item_Childs_Locked(_GUID_Ort) AndAlso _App.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then
            ' Only the Datenbankadministrator gets this prompt when child observations are locked. Answering
            ' anything but Yes leaves the site unsaved.
            If MessageBox.Show("Diesem Ort sind Beobachtungen mit einen Änderungsschutz zugeordnet. Die Änderungen an diesem Ort müssten jedoch an diese Beobachtungen übertragen werden." & vbNewLine & vbNewLine & "Möchten Sie die Änderungen an diesem Ort speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
            'SperrLevel der Childs Disablen...
            _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachtungen)
            ' The Beobachtungen GUID list is cleared, filled with the children of this site, and
            ' then their locks are disabled. The same list is re-enabled and cleared later, so no
            ' other code may reuse it in between.
            _App.NetObjects.LockItems.Add_GUIDs_By_Parent(clsEnums.eLockEntity.OrteUndGebiete, _GUID_Ort)
            _App.NetObjects.LockItems.Items_Disable_Lock(clsEnums.eLockEntity.Beobachtungen)
            ' From here on, every exit must restore the child locks; the failure branch after
            ' _Ort.Store and the end of the method both check this flag.
            HasUnlockChildCorrections = True
        End If

        With _Ort

            If _NewGeometry IsNot Nothing Then
                ' Drawn or imported geometry is passed with SRID 4326, the EPSG code for WGS 84.
                .SetNewGeometry(_NewGeometry, 4326)
            End If

            ' Point coordinates are applied only if at least one of them is nonzero, so a point at
            ' exactly (0, 0) is never set through this path.
            If _NewX <> 0 OrElse _NewY <> 0 Then .SetNewOrtWGS84(_NewX, _NewY)

            .Ortsbezeichnung = txtOrtsbezeichnung.Value.Trim

            ' Optional fields are written only while their control is visible, so a hidden field
            ' keeps the value the site already had.
            If txtSynonyme.Visible = True Then
                .Synonyme = txtSynonyme.Value.Trim
            End If

            .Bemerkung = txtBemerkung.Value.Trim
            If txtNummer.Visible = True Then
                .Nummer = txtNummer.Value.Trim

            End If

            ' Tolerance and quality have no visibility check and are always overwritten.
            .ID_Toleranz = txtToleranz.Value
            .ID_Qualitaet = txtQualitaet.Value
            If txtRegion.Visible = True Then
                .Region = txtRegion.Value
            End If
            If txtBiotop.Visible Then
                .Biotop = txtBiotop.Value
            End If
            If txtHoehe.Visible = True Then
                ' Height is kept only when it is numeric: "312" becomes 312, while "abc" or an
                ' empty box sets Hoehe to Nothing.
                If clsGlobalFunctions.IsNumber(txtHoehe.Value.Trim) Then
                    .Hoehe = CInt(txtHoehe.Value.Trim)
                Else
                    .Hoehe = Nothing
                End If
            End If

            ' This section is written only after its tab data has been loaded, so controls that
            ' were never filled cannot replace stored values.
            If _DataLoaded_WeitereDaten Then
                If txtBetreuer.Visible = True Then
                    ' Choosing the empty GUID means no person is assigned, and that is stored as
                    ' an empty string rather than the zero GUID text.
                    If txtBetreuer.Value = Guid.Empty.ToString Then
                        .GUID_Betreuer = ""
                    Else
                        .GUID_Betreuer = txtBetreuer.Value
                    End If
                End If
                If txtPaechter.Visible Then
                    If txtPaechter.Value = Guid.Empty.ToString Then
                        .GUID_Paechter = ""
                    Else
                        .GUID_Paechter = txtPaechter.Value
                    End If
                End If
                If txtEigentuemer.Visible Then
                    If txtEigentuemer.Value = Guid.Empty.ToString Then
                        .GUID_Eigentuemer = ""
                    Else
                        .GUID_Eigentuemer = txtEigentuemer.Value
                    End If
                End If
                If txtKastennummer.Visible = True Then
                    ' A box number that is not numeric clears KastenNummer instead of keeping the
                    ' old value.
                    If clsGlobalFunctions.IsNumber(txtKastennummer.Value) Then
                        .KastenNummer = CInt(txtKastennummer.Value)
                    Else
                        .KastenNummer = Nothing
                    End If
                End If
                If txtGueltigAb.Visible = True Then
                    If IsDate(txtGueltigAb.Value) Then
                        ' A value whose text equals the unset minimum date is stored as Nothing,
                        ' which is the same result as input that is not a date.
                        If txtGueltigAb.Value.ToString = "01.01.0001 00:00:00" Then
                            .Gueltig_Ab = Nothing
                        Else
                            .Gueltig_Ab = txtGueltigAb.Value
                        End If
                    Else
                        .Gueltig_Ab = Nothing
                    End If
                End If
                If txtGueltigBis.Visible = True Then
                    If IsDate(txtGueltigBis.Value) Then
                        If txtGueltigBis.Value.ToString = "01.01.0001 00:00:00" Then
                            .Gueltig_Bis = Nothing
                        Else
                            .Gueltig_Bis = txtGueltigBis.Value
                        End If
                    Else
                        .Gueltig_Bis = Nothing
                    End If
                End If
                If txtGewaesser.Visible = True Then
                    .Gewaesser = txtGewaesser.Value
                End If
                If txtLandschaftstyp.Visible = True Then
                    ' For lookup IDs, text that is not numeric leaves the previous ID in place.
                    ' This differs from Hoehe and KastenNummer, which are cleared.
                    If clsGlobalFunctions.IsNumber(txtLandschaftstyp.Value) Then
                        .ID_Landschaftstyp = CInt(txtLandschaftstyp.Value)
                    End If
                End If
                If txtGewaessertyp.Visible = True Then
                    If clsGlobalFunctions.IsNumber(txtGewaessertyp.Value) Then
                        .ID_Gewaessertyp = CInt(txtGewaessertyp.Value)
                    End If
                End If
                If txtKastentyp.Visible Then
                    If clsGlobalFunctions.IsNumber(txtKastentyp.Value) Then
                        .ID_Kastentyp = CInt(txtKastentyp.Value)
                    End If
                End If
                If txtOrtsstatus.Visible = True Then
                    If clsGlobalFunctions.IsNumber(txtOrtsstatus.Value) Then
                        .ID_Status = CInt(txtOrtsstatus.Value)
                    End If
                End If
                If txtBiberrevierdetail.Visible = True Then
                    If clsGlobalFunctions.IsNumber(txtBiberrevierdetail.Value) Then
                        .ID_Biberrevierdetail = CInt(txtBiberrevierdetail.Value)
                    End If
                End If
                If txtSynchronisation.Visible = True Then
                    ' CBool needs text it can convert, such as True, False or a number.
                    .Flag_Service = CBool(txtSynchronisation.Value.Trim)
                End If
                If txtEinzugsgebiet.Visible = True Then
                    If clsGlobalFunctions.IsNumber(txtEinzugsgebiet.Value) Then
                        .ID_Einzugsgebiet = CInt(txtEinzugsgebiet.Value)
                    End If
                End If
                If txtNaturraum.Visible = True Then
                    If clsGlobalFunctions.IsNumber(txtNaturraum.Value) Then
                        .ID_Naturraum = CInt(txtNaturraum.Value)
                    End If
                End If
                If txtSchutzwuerdigkeit.Visible = True Then
                    .Flag_Schutzwuerdigkeit = CBool(txtSchutzwuerdigkeit.Value.Trim)
                End If
            End If


            'Habitatdaten...
            If Application.Optionen.ViewSettings.IsShowGebieteHabitat = True AndAlso _DataLoaded_Habitatdaten Then
                'Ort Habitatdaten...
                .ID_Art_Habitat = CInt(txtArt.Tag)
                ' The editor follows the same empty-GUID rule as the other person fields.
                If txtBearbeiter.Value = Guid.Empty.ToString Then
                    .GUID_Bearbeiter = ""
                Else
                    .GUID_Bearbeiter = txtBearbeiter.Value
                End If
            End If

            'FFH-Monitoring Ort-Daten...
            If Application.Optionen.ViewSettings.IsShowGebieteFFH = True AndAlso _DataLoaded_FFHMonitoring Then
                'Ort FFH-Monitoring Informationen...
                _Ort.ID_Ort_FFH_BfN = txtIDOrtFFHBFN.Value.Trim
                ' The FFH identifiers are stored as trimmed text, while the next three values go
                ' through CInt and must be numeric.
                _Ort.ID_Ort_FFH_Land = txtIDOrtFFHLand.Value.Trim

                _Ort.ID_Art_FFH_BfN = CInt(txtIDArtFFHBFN.Value)
                _Ort.ID_LRT_FFH_BfN = CInt(txtIDLRTFFHBFN.Value)
                _Ort.ID_LageFFHGebiet = CInt(txtLageFFHGebiet.Value)

                ' The five period flags are copied straight from their check boxes.
                _Ort.Flag_FFHZeitraum_3 = chkFFHZeitraum3.Checked
                _Ort.Flag_FFHZeitraum_4 = chkFFHZeitraum4.Checked
                _Ort.Flag_FFHZeitraum_5 = chkFFHZeitraum5.Checked
                _Ort.Flag_FFHZeitraum_6 = chkFFHZeitraum6.Checked
                _Ort.Flag_FFHZeitraum_7 = chkFFHZeitraum7.Checked
            End If


            ' Deleting coordinates takes precedence; when both flags are set, only
            ' DeleteGeometry(True) runs.
            If _DeleteCoords = True Then
                .DeleteGeometry(True)
            ElseIf _DeleteGeometry = True Then '_DeleteGeometry wird durchs direkte Einzeichnen in MapControl, durch ShpFiles, GPX-, oder KML-Files gesetzt...
                .DeleteGeometry(False)
            End If

            ' For a copied site, the GUID of the source site is recorded on the copy.
            If _GUID_Ort_Copy.Trim <> "" Then
                .GUID_Ort_Original = _GUID_Ort_Copy
            End If


            ' Only the GIS edition changes the type mapping; the core edition leaves it as it is.
            Select Case _App.Version.AppEdition
                Case clsEnums.eAppEdition.eCore

                Case clsEnums.eAppEdition.eGIS

                    'BirdBase Typenmapping mit 28 und 29 unterbinden...
                    If _App.UserRights.AllowEditBirdBaseOrte Then
                        ' Type 29 is added only when neither 28 nor 29 is already mapped, so an
                        ' existing 28 is never joined by a 29.
                        If Not .Mapping_Ortstypen.Contains(28) AndAlso Not .Mapping_Ortstypen.Contains(29) Then
                            .Mapping_ID_Ortstyp_Add(29)
                        End If
                    End If


            End Select


            ' If the save fails, the user is warned, any lifted child locks are restored, and the
            ' method exits without raising events or reloading the grid.
            If .Store = False Then
                MessageBox.Show("Die Ortsdaten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If HasUnlockChildCorrections Then
                    _App.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.Beobachtungen)
                    _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachtungen)
                End If
                Exit Sub
            End If


            ' The source site is loaded fresh and given the saved site's GUID as GUID_Ort_Copy.
            ' Its lock is disabled around RelatedOrt.Store and enabled again afterwards.
            If _GUID_Ort_Copy.Trim <> "" Then
                'Copy_tblGeometrieDetails...
                _App.NetObjects.LockItems.Item_Disable_Lock(_GUID_Ort_Copy) 'Funktion fügt einen Lock-Eintrag hinzu...

                RelatedOrt = New clsOrt(_App, _GUID_Ort_Copy)

                ' .GUID_Ort is read only after .Store succeeds, so a new site's GUID is already
                ' available here.
                RelatedOrt.GUID_Ort_Copy = .GUID_Ort

                RelatedOrt.Store()

                _App.NetObjects.LockItems.Item_Enable_Lock(_GUID_Ort_Copy) 'Funktion fügt einen Lock-Eintrag hinzu...

                'Kopiert alle GeometrieDetails aus dem übergeordneten Ort in den neuen Ort...
                ' set aside: Copy_tblGeometrieDetails is declared nowhere: Functions.Copy_tblGeometrieDetails(_App, _GUID_Ort_Copy, .GUID_Ort)
            End If


            'Gebiete Datum Editor...
            Gebiete_Details.GMap_StatusBarVisible = False
            ' The area grid is set up and reloaded from the site that was just saved.
            Gebiete_Details.GMap_ToolBarVisible = True
            Gebiete_Details.RegistryType = "OrtBearbeiten"

            Gebiete_Details.LoadOrt(_Ort)
            Gebiete_Details.RefreshGrid(True)


            If NeuerOrt Then
                ' _GUID_Ort takes the stored GUID, so later lock checks and saves treat the site
                ' as existing.
                _GUID_Ort = _Ort.GUID_Ort
                RaiseEvent Ort_AddNew(_Ort)
            Else
                RaiseEvent Ort_Edit(_Ort)
            End If


            'Habitatdaten...
            If Application.Optionen.ViewSettings.IsShowGebieteHabitat = True AndAlso _DataLoaded_Habitatdaten Then

                'Ort Habitat-Detaildaten...
                If txtHerkunftsbezeichnung.Value.Trim <> "" Then .Details.Add(120, txtHerkunftsbezeichnung.Value.Trim) Else .Details.Delete(120)

                ' Each detail number is added when its control holds a value and deleted when it
                ' does not, so clearing a control removes the stored detail. Dates are stored as
                ' dd.MM.yyyy text, and numeric selections are passed as the third argument of Add.
                If IsDate(txtDatum.Value) Then .Details.Add(119, CDate(txtDatum.Value).ToString("dd.MM.yyyy")) Else .Details.Delete(119)
                If clsGlobalFunctions.IsNumber(txtPflanzengesellschaft.Value) Then .Details.Add(118, , CInt(txtPflanzengesellschaft.Value)) Else .Details.Delete(118)
                If txtPflanzengesellschaftSonstige.Value.Trim <> "" Then .Details.Add(117, txtPflanzengesellschaftSonstige.Value.Trim) Else .Details.Delete(117)
                If clsGlobalFunctions.IsNumber(txtWasserhaushalt.Value) Then .Details.Add(116, , CInt(txtWasserhaushalt.Value)) Else .Details.Delete(116)
                If clsGlobalFunctions.IsNumber(txtLichtverhaeltnisse.Value) Then .Details.Add(115, , CInt(txtLichtverhaeltnisse.Value)) Else .Details.Delete(115)
                If txtAusgangsgestein.Value.Trim <> "" Then .Details.Add(114, txtAusgangsgestein.Value.Trim) Else .Details.Delete(114)

                If clsGlobalFunctions.IsNumber(txtNutzung.Value) Then .Details.Add(113, , CInt(txtNutzung.Value)) Else .Details.Delete(113)
                If clsGlobalFunctions.IsNumber(txtNutzungIntensitaet.Value) Then .Details.Add(112, , CInt(txtNutzungIntensitaet.Value)) Else .Details.Delete(112)
                If txtNutzungBemerkung.Value.Trim <> "" Then .Details.Add(111, txtNutzungBemerkung.Value.Trim) Else .Details.Delete(111)
                If clsGlobalFunctions.IsNumber(txtVerteilungDerArt.Value) Then .Details.Add(110, , CInt(txtVerteilungDerArt.Value)) Else .Details.Delete(110)

                If clsGlobalFunctions.IsNumber(txtExposition.Value) Then .Details.Add(109, , CInt(txtExposition.Value)) Else .Details.Delete(109)
                ' Inclination and impairment must be numeric, but they are still stored as text in
                ' the second argument.
                If clsGlobalFunctions.IsNumber(txtInklination.Value.Trim) Then .Details.Add(108, txtInklination.Value.Trim) Else .Details.Delete(108)
                If txtLagebeschreibung.Value.Trim <> "" Then .Details.Add(107, txtLagebeschreibung.Value.Trim) Else .Details.Delete(107)

                If clsGlobalFunctions.IsNumber(txtBeeintraechtigung.Value.Trim) Then .Details.Add(106, txtBeeintraechtigung.Value.Trim) Else .Details.Delete(106)
                If txtGefaehrdungSonstige.Value.Trim <> "" Then .Details.Add(103, txtGefaehrdungSonstige.Value.Trim) Else .Details.Delete(103)
            End If


            'FFH-Monitoring Detaildaten...
            If Application.Optionen.ViewSettings.IsShowGebieteFFH = True AndAlso _DataLoaded_FFHMonitoring Then

                ' Here "0" means nothing is selected and deletes the detail; any other value is
                ' stored as text.
                If txtBundesmonitoring.Value.Trim = "0" Then .Details.Delete(42) Else .Details.Add(42, txtBundesmonitoring.Value.Trim)
                If txtLandesmonitoring.Value.Trim = "0" Then .Details.Delete(43) Else .Details.Add(43, txtLandesmonitoring.Value.Trim)


                If txtErloschen.Value.Trim = "0" Then .Details.Delete(87) Else .Details.Add(87, txtErloschen.Value.Trim)
                If txtErsatzzeitpunkt.Value.Trim <> "" Then .Details.Add(88, txtErsatzzeitpunkt.Value.Trim) Else .Details.Delete(88)
                If txtKennungErsatzflaeche.Value.Trim <> "" Then .Details.Add(85, txtKennungErsatzflaeche.Value.Trim) Else .Details.Delete(85)

                If txtKennungUrsprungsflaeche.Value.Trim <> "" Then .Details.Add(124, txtKennungUrsprungsflaeche.Value.Trim) Else .Details.Delete(124)


                ' Loss reasons also treat "0" as deleting the detail; any other value must convert
                ' with CInt.
                If txtVerlustgruende.Value.Trim = "0" Then .Details.Delete(123) Else .Details.Add(123, , CInt(txtVerlustgruende.Value.Trim))
                If txtZusatzinfosVerlust.Value.Trim <> "" Then .Details.Add(84, txtZusatzinfosVerlust.Value.Trim) Else .Details.Delete(84)
                If txtVerlustzeitpunkt.Value.Trim <> "" Then .Details.Add(86, txtVerlustzeitpunkt.Value.Trim) Else .Details.Delete(86)

                ' The pending FFH ID is appended to detail 125 and never replaces it. An existing
                ' "A" with pending "B" becomes "A; B", while an empty detail becomes "B".
                If _TempEditIDOrtFFHBFN.Trim <> "" Then
                    StoreText = .Details.GetWertText(125)
                    If StoreText.Trim <> "" Then StoreText &= "; "
                    StoreText &= _TempEditIDOrtFFHBFN
                    .Details.Add(125, StoreText)
                End If

                If txtFlaechengroesse.Value.Trim <> "" Then .Details.Add(126, txtFlaechengroesse.Value.Trim) Else .Details.Delete(126)
                If txtFlaechengroesseUF.Value.Trim <> "" Then .Details.Add(127, txtFlaechengroesseUF.Value.Trim) Else .Details.Delete(127)
                If txtLagebeschreibungFFH.Value.Trim <> "" Then .Details.Add(128, txtLagebeschreibungFFH.Value.Trim) Else .Details.Delete(128)

                If txtMonitoringProjekt.Value.Trim <> "" Then .Details.Add(130, txtMonitoringProjekt.Value.Trim) Else .Details.Delete(130)
            End If


            ' Region and water combos are checked against their saved values after the save.
            If txtRegion.Visible = True Then CheckCombo(txtRegion, txtRegion.Value)
            If txtGewaesser.Visible = True Then CheckCombo(txtGewaesser, txtGewaesser.Value)


            ' After a successful save the caption changes to edit mode, which also applies to a
            ' site that was just created.
            Text = "Ort bearbeiten"


            ' A new site triggers one more full grid reload, which affects the colour of the area
            ' site-selection button.
            If NeuerOrt AndAlso ReloadDetails Then
                'Gebiete grid neu laden, hat wg. dem „Ort hinzufügen“ Button Einfluss auf den Gebiete Ort auswählen-Button (Farbe)...
                Call Gebiete_Details.RefreshGrid(True)
            End If
        End With


        'Combo-Datasets-Aktualisierung...
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Habitat)
        ' These combo datasets are refreshed after every save, whatever fields changed.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Pflanzengesellschaft)

        ' Some datasets are refreshed only for site kinds that use them.
        If Ort.IsBatBaseOrt Then
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)
        End If

        If Ort.IsBirdBaseOrt Then
            ' set aside: no habitat-context dataset in this version: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.eLebensraumKontext)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz)
        End If


        If HasUnlockChildCorrections Then
            'Wenn die Childs der Beobachtungen durch Sperrlevel gesperrt sind, das Ort-Update aber zugelassen...
            _App.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.Beobachtungen)
            ' On success the child observation locks are turned back on and the GUID list is
            ' cleared, which matches the failure branch.
            _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachtungen)
        End If

        If ReloadDetails Then 'Minimap-Control wird nur initial mit False aufgerufen...
            ' Checking FFH monitoring errors needs the saved GUID, so it runs only after the store
            ' and only when ReloadDetails is True.
            Call RefreshData_FFHMonitoring_Errors(Ort.GUID_Ort)
        End If

        ' Buttons are refreshed last, after the site, grid and locks have all been updated.
        Call RefreshButtons()

    End Sub

#End Region


End Class
