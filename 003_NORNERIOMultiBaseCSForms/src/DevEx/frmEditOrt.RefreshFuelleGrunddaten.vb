' Loads one place's stored data into the habitat and FFH monitoring sections of the edit form, and
' fills the lookup boxes those sections and the header fields use. Each of the two section loaders
' runs once: it checks its loaded flag, opens the shared OLEDB connection if needed, and needs a
' place and an enabled view setting. It then copies values into the controls, and sets the flag
' only at the end. The FFH loader finishes by running the FFH check for the place and showing the
' result on a header button. Each Fuelle helper builds or reuses its control's table, makes sure
' the current value is in it, and then selects it.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets

Namespace DevEx
Partial Public Class frmEditOrt

    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Fills the habitat controls from Me.Ort. Lookup fields take the ID from Details.GetIDReferenz
    ''' and pass it to their Fuelle helper; free-text fields take Details.GetWert directly.
    ''' </summary>
    Private Sub RefreshData_Habitatdaten()
        ' Every early exit below comes before the flag is set, so a call that stops on a missing
        ' place or a hidden view is retried in full on the next call.
        If _DataLoaded_Habitatdaten Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' The connection is opened before the place and view checks, so it is opened even when
        ' those checks end the call.
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()
        If Me.Ort Is Nothing Then Exit Sub
        ' With the habitat view switched off, nothing is filled and the flag stays False, so
        ' turning the view on later still loads the data.
        If Not _App.Optionen.ViewSettings.IsShowGebieteHabitat Then Exit Sub

        With Me.Ort
            txtHerkunftsbezeichnung.Value = .Details.GetWert(eOrtDetails.Ort_Details_Herkunftsbezeichnung)
            ' Tag keeps the numeric species ID, while Value holds only the display text chosen
            ' below.
            txtArt.Tag = .ID_Art_Habitat

            ' An ID of 0 or less shows the _kBitteWählen prompt instead of a species name.
            If .ID_Art_Habitat > 0 Then
                ' BirdBase_Text is tested before the Select. A display mode that matches none of
                ' the cases leaves txtArt.Value as it was.
                If _App.Optionen.Options.ArtDisplayModus = eArtDisplayModus.BirdBase_Text Then
                    txtArt.Value = _App.NetObjects.ArtData(.ID_Art_Habitat).Art_BirdBase
                Else
                    Select Case _App.Optionen.Options.ArtDisplayModus
                        Case eArtDisplayModus.Art_Deutsch
                            txtArt.Value = _App.NetObjects.ArtData(.ID_Art_Habitat).Art_Deutsch
                        Case eArtDisplayModus.Art_Wissenschaftl
                            txtArt.Value = _App.NetObjects.ArtData(.ID_Art_Habitat).Art_Wissenschaftlich
                        Case eArtDisplayModus.Art_Deutsch_Lateinisch
                            txtArt.Value = _App.NetObjects.ArtData(.ID_Art_Habitat).Art_German
                        Case eArtDisplayModus.Art_Name_Kurz
                            txtArt.Value = _App.NetObjects.ArtData(.ID_Art_Habitat).Art_Subgenus
                        Case eArtDisplayModus.Art_Name_Kurz_Autro
                            txtArt.Value = _App.NetObjects.ArtData(.ID_Art_Habitat).Art_Subgenus_Autor
                        Case eArtDisplayModus.Art_Wissenschaftlich_Autor
                            txtArt.Value = _App.NetObjects.ArtData(.ID_Art_Habitat).Art_Wissenschaftlich_Autor
                    End Select
                End If
            Else
                txtArt.Value = _kBitteWählen
            End If

            FuelleBearbeiter(.GUID_Bearbeiter)

            ' The date is handed to DatumSetzen as stored text and is not assigned to txtDatum
            ' here.
            DatumSetzen(txtDatum, .Details.GetWert(eOrtDetails.Ort_Details_Datum))

            FuellePflanzengesellschaft(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Pflanzengesellschaft_IDReferenz))
            txtPflanzengesellschaftSonstige.Value = .Details.GetWert(eOrtDetails.Ort_Details_Pflanzengesellschaft_Sonstiges)

            FuelleWasserhaushalt(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Wasserhaushalt_IDReferenz))

            FuelleLichtverhaeltnisse(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Lichtverhaeltnisse_IDReferenz))

            txtAusgangsgestein.Value = .Details.GetWert(eOrtDetails.Ort_Details_Ausgangsgestein)

            FuelleNutzung(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Nutzung_IDReferenz))

            FuelleNutzungIntensitaet(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Nutzung_Intensitaet_IDReferenz))

            txtNutzungBemerkung.Value = .Details.GetWert(eOrtDetails.Ort_Details_Nutzung_Bemerkung)

            FuelleVerteilungDerArt(.Details.GetIDReferenz(eOrtDetails.Ort_Details_VerteilungArt_IDReferenz))

            FuelleExposition(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Exposition_IDReferenz))

            txtInklination.Value = .Details.GetWert(eOrtDetails.Ort_Details_Inklination)

            txtLagebeschreibung.Value = .Details.GetWert(eOrtDetails.Ort_Details_Lagebeschreibung)

            FuelleBeeintraechtigung(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Beeintraechtigung_IDReferenz))

            txtGefaehrdungSonstige.Value = .Details.GetWert(eOrtDetails.Ort_Details_Gefaehrdung_Sonstiges)

        End With

        ' Set last so that later calls skip the reload and keep any edits made in these controls.
        _DataLoaded_Habitatdaten = True

    End Sub

    ''' <summary>
    ''' Fills the FFH monitoring controls from Me.Ort, and then refreshes the FFH error button. It
    ''' uses the same run-once guard order as the habitat loader.
    ''' </summary>
    Private Sub RefreshData_FFHMonitoring()
        If _DataLoaded_FFHMonitoring Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()
        If Me.Ort Is Nothing Then Exit Sub
        ' The guard depends on IsShowGebieteFFH, the same setting RefreshData_FFHMonitoring_Errors
        ' checks.
        If Not _App.Optionen.ViewSettings.IsShowGebieteFFH Then Exit Sub

        With Me.Ort

            FuelleIDArtFFHBFN(.ID_Art_FFH_BfN)

            FuelleIDLRTFFHBFN(.ID_LRT_FFH_BfN)

            ' Me.Ort is the same object as the With target, so these two lines read the same place
            ' as the rest of the block.
            txtIDOrtFFHBFN.Value = Me.Ort.ID_Ort_FFH_BfN
            txtIDOrtFFHLand.Value = Me.Ort.ID_Ort_FFH_Land


            FuelleLageFFHGebiet(.ID_LageFFHGebiet)

            ' The three yes/no detail values go through NeinAlsZwei before reaching their Fuelle
            ' helpers, unlike the other lookups, which pass the stored value unchanged.
            FuelleBundesmonitoring(NeinAlsZwei(.Details.GetWert(eOrtDetails.Ort_Details_Bundesmonitoring)))
            FuelleLandesmonitoring(NeinAlsZwei(.Details.GetWert(eOrtDetails.Ort_Details_Landesmonitoring)))

            FuelleErloschen(NeinAlsZwei(.Details.GetWert(eOrtDetails.Ort_Details_Erloschen)))

            FuelleVerlustgruende(.Details.GetIDReferenz(eOrtDetails.Ort_Details_Verlustgrund_IDReferenz))

            ' The replacement-area time and the loss time both go through DatumSetzen, while the
            ' other loss fields are assigned as plain values.
            DatumSetzen(txtErsatzzeitpunkt, .Details.GetWert(eOrtDetails.Ort_Details_Verlustzeitpunkt_Ersatzfläche))
            txtKennungErsatzflaeche.Value = .Details.GetWert(eOrtDetails.Ort_Details_Verlustkennung_Ersatzfläche)
            txtZusatzinfosVerlust.Value = .Details.GetWert(eOrtDetails.Ort_Details_Verlust_Zusatzinfos)
            DatumSetzen(txtVerlustzeitpunkt, .Details.GetWert(eOrtDetails.Ort_Details_Verlustzeitpunkt))

            txtKennungUrsprungsflaeche.Value = .Details.GetWert(eOrtDetails.Ort_Details_Urspruungsflaeche_Kennung)
            txtFlaechengroesse.Value = .Details.GetWert(eOrtDetails.Ort_Details_Flaechengroesse)
            txtFlaechengroesseUF.Value = .Details.GetWert(eOrtDetails.Ort_Details_Flaechengroesse_UF)
            txtLagebeschreibungFFH.Value = .Details.GetWert(eOrtDetails.Ort_Details_Lagebeschreibung_FFH)
            txtMonitoringProjekt.Value = .Details.GetWert(eOrtDetails.Ort_Details_Monitoringprojekt)

            ' Each FFH period flag on the place maps one-to-one to its checkbox.
            chkFFHZeitraum3.Checked = .Flag_FFHZeitraum_3
            chkFFHZeitraum4.Checked = .Flag_FFHZeitraum_4
            chkFFHZeitraum5.Checked = .Flag_FFHZeitraum_5
            chkFFHZeitraum6.Checked = .Flag_FFHZeitraum_6
            chkFFHZeitraum7.Checked = .Flag_FFHZeitraum_7

        End With

        ' Runs after the fields are filled and before the loaded flag is set, so the error button
        ' reflects the place whenever this section loads.
        RefreshData_FFHMonitoring_Errors(Me.Ort.GUID_Ort)

        _DataLoaded_FFHMonitoring = True

    End Sub

    ''' <summary>
    ''' Turns the list returned by CheckFFHOrt into the text stored in _FFHFehlertext. It shows the
    ''' header button cFFHFehler with that text as its hint when there are findings, and hides it
    ''' when there are none.
    ''' </summary>
    Private Sub RefreshData_FFHMonitoring_Errors(GUID_Ort As String)

        Dim Values As New List(Of clsFunctions.udtCheckFFHItems)
        Dim sValue As New Text.StringBuilder

        ' When the FFH view is hidden, neither _FFHFehlertext nor the button is touched, so both
        ' keep their earlier state.
        If Not _App.Optionen.ViewSettings.IsShowGebieteFFH Then Exit Sub

        ' The list created in the declaration is replaced by the result here.
        Values = _App.NetObjects.Functions.CheckFFHOrt(_App, GUID_Ort)

        ' No findings clears the stored text as well as hiding the button, so no stale message
        ' remains from an earlier check.
        If Values.Count = 0 Then
            _FFHFehlertext = ""
            Kopfschaltflaechen.Zeigen(KopfFFHMonitoring, cKnopfFFHFehler, False)
        Else

            For Each Item As clsFunctions.udtCheckFFHItems In Values

                ' A separator is added only before the second and later messages. For example,
                ' messages "A" and "B" give "A" + vbCrLf + "B", with no trailing line break.
                If sValue.Length > 0 Then sValue.Append(vbCrLf)
                sValue.Append(Item.ErrorMessage)

            Next

            _FFHFehlertext = sValue.ToString
            ' The button is shown before its hint is set; both use the same header and button
            ' constant.
            Kopfschaltflaechen.Zeigen(KopfFFHMonitoring, cKnopfFFHFehler, True)
            Kopfschaltflaechen.HinweisSetzen(KopfFFHMonitoring, cKnopfFFHFehler, _FFHFehlertext)

        End If

    End Sub

    ''' <summary>
    ''' Returns the control's value as a string, or "" when Value is Nothing, so callers never
    ''' receive Nothing.
    ''' </summary>
    Private Shared Function Wert(Feld As FilterTextBox) As String

        Return If(Feld.Value?.ToString(), "")

    End Function

    ''' <summary>
    ''' Calls ClosePopup(False) on every lookup control of the form, including the habitat and FFH
    ''' ones filled in this file, so that no dropdown stays open.
    ''' </summary>
    Public Sub CloseCombos()

        txtToleranz.ClosePopup(False)

        txtRegion.ClosePopup(False)
        txtBiotop.ClosePopup(False)
        txtQualitaet.ClosePopup(False)

        txtBetreuer.ClosePopup(False)
        txtEigentuemer.ClosePopup(False)
        txtPaechter.ClosePopup(False)

        txtLandschaftstyp.ClosePopup(False)
        txtNaturraum.ClosePopup(False)

        txtGewaesser.ClosePopup(False)
        txtGewaessertyp.ClosePopup(False)
        txtEinzugsgebiet.ClosePopup(False)
        txtKastentyp.ClosePopup(False)

        txtOrtsstatus.ClosePopup(False)

        txtBiberrevierdetail.ClosePopup(False)

        txtSchutzwuerdigkeit.ClosePopup(False)

        txtSynchronisation.ClosePopup(False)

        txtBearbeiter.ClosePopup(False)

        txtPflanzengesellschaft.ClosePopup(False)

        txtWasserhaushalt.ClosePopup(False)
        txtLichtverhaeltnisse.ClosePopup(False)
        txtNutzung.ClosePopup(False)
        txtNutzungIntensitaet.ClosePopup(False)
        txtVerteilungDerArt.ClosePopup(False)
        txtExposition.ClosePopup(False)
        txtBeeintraechtigung.ClosePopup(False)
        txtIDArtFFHBFN.ClosePopup(False)
        txtIDLRTFFHBFN.ClosePopup(False)
        txtLageFFHGebiet.ClosePopup(False)
        txtBundesmonitoring.ClosePopup(False)
        txtLandesmonitoring.ClosePopup(False)
        txtErloschen.ClosePopup(False)
        txtVerlustgruende.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' Shows sValue in txtToleranz. The dataset table is attached when the control has none or the
    ''' dataset is not InCache; otherwise the existing table is kept and ClearValues is called on
    ''' it. Because Or does not short-circuit, InCache is called even when DataTable is Nothing.
    ''' </summary>
    Private Sub FuelleToleranz(sValue As String)

        Dim DisplayMember As New List(Of String)

        If txtToleranz.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.cEDT_Toleranzbereich) Then

            DisplayMember.Clear()
            ' The single-entry list names the dataset's display member as the column passed to
            ' AddDataTable.
            DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Toleranzbereich))

            With txtToleranz
                ' ComboBoxType and OwnerForm are set only on this build branch, so they persist on
                ' later calls that reuse the table.
                .Type = FilterTextBox.eType.ComboBoxType
                .OwnerForm = Me.ParentForm

                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.cEDT_Toleranzbereich),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Toleranzbereich),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.cEDT_Toleranzbereich),
                          DisplayMember)
            End With
        Else
            ' On the reuse branch, ClearValues runs on the control's existing table before the
            ' value check below.
            With txtToleranz
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.cEDT_Toleranzbereich)
            End With
        End If

        ' If ContainsValue reports sValue as absent, AddValue puts it into the table, so the value
        ' being assigned can appear in the list even when it is not among the dataset's standard
        ' entries.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, eComboDatasetTyp.cEDT_Toleranzbereich, sValue) Then
            With txtToleranz
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.cEDT_Toleranzbereich, sValue)
            End With
        End If

        ' Here Refresh happens before Value is set. The Bearbeiter-based helpers below set Value
        ' first and refresh afterwards.
        If txtToleranz.MustRefresh Then txtToleranz.Refresh()
        txtToleranz.Value = sValue

    End Sub

    ''' <summary>
    ''' Same flow as FuelleToleranz, applied to txtQualitaet and the Qualitaet dataset.
    ''' </summary>
    Private Sub FuelleQualitaet(sValue As String)

        Dim DisplayMember As New List(Of String)

        If txtQualitaet.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.cEDT_Qualitaet) Then

            DisplayMember.Clear()
            DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Qualitaet))

            With txtQualitaet
                .Type = FilterTextBox.eType.ComboBoxType
                .OwnerForm = Me.ParentForm

                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.cEDT_Qualitaet),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Qualitaet),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.cEDT_Qualitaet),
                          DisplayMember)
            End With
        Else
            With txtQualitaet
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.cEDT_Qualitaet)
            End With
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, eComboDatasetTyp.cEDT_Qualitaet, sValue) Then
            With txtQualitaet
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.cEDT_Qualitaet, sValue)
            End With
        End If

        If txtQualitaet.MustRefresh Then txtQualitaet.Refresh()
        txtQualitaet.Value = sValue

    End Sub

    ''' <summary>
    ''' Same flow as FuelleToleranz, applied to txtBiotop and the Biotoptyp dataset.
    ''' </summary>
    Private Sub FuelleBiotop(sValue As String)

        Dim DisplayMember As New List(Of String)

        If txtBiotop.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.cEDT_Biotoptyp) Then

            DisplayMember.Clear()
            DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Biotoptyp))

            With txtBiotop
                .Type = FilterTextBox.eType.ComboBoxType
                .OwnerForm = Me.ParentForm

                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.cEDT_Biotoptyp),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Biotoptyp),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.cEDT_Biotoptyp),
                          DisplayMember)
            End With
        Else
            With txtBiotop
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.cEDT_Biotoptyp)
            End With
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, eComboDatasetTyp.cEDT_Biotoptyp, sValue) Then
            With txtBiotop
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.cEDT_Biotoptyp, sValue)
            End With
        End If

        If txtBiotop.MustRefresh Then txtBiotop.Refresh()
        txtBiotop.Value = sValue

    End Sub

    ''' <summary>
    ''' Unlike the previous three helpers, this one decides whether to rebuild by passing the
    ''' control's stored Ticks to IsUpdated, and it sets up the control as ListBoxType rather than
    ''' ComboBoxType.
    ''' </summary>
    Private Sub FuelleRegion(sValue As String)

        Dim DisplayMember As New List(Of String)

        ' A control with a table is rebuilt only when IsUpdated reports a change since the Ticks
        ' it stored on its last fill.
        If txtRegion.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.cEDT_Region, txtRegion.Ticks) Then

            DisplayMember.Clear()
            DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Region))

            With txtRegion
                .Type = FilterTextBox.eType.ListBoxType
                .OwnerForm = Me.ParentForm

                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.cEDT_Region),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Region),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.cEDT_Region),
                          DisplayMember)
            End With
        Else
            With txtRegion
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.cEDT_Region)
            End With
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegion.DataTable, eComboDatasetTyp.cEDT_Region, sValue) Then
            With txtRegion
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.cEDT_Region, sValue)
            End With
        End If

        If txtRegion.MustRefresh Then txtRegion.Refresh()
        txtRegion.Value = sValue
        ' Storing the dataset's current Ticks after filling is what lets the next call's IsUpdated
        ' check skip the rebuild.
        txtRegion.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.cEDT_Region)

    End Sub

    ''' <summary>
    ''' Fills txtBetreuer from the shared Bearbeiter dataset, using the same Ticks-based rebuild
    ''' check as FuelleRegion.
    ''' </summary>
    Private Sub FuelleBetreuer(sValue As String)
        Dim DisplayMember As List(Of String) = New List(Of String)

        ' A blank or whitespace-only value is replaced with the string form of Guid.Empty, so the
        ' ContainsValue and AddValue calls below always receive GUID-formatted text.
        If sValue.Trim = "" Then
            Dim x As Guid = Guid.Empty
            sValue = x.ToString
        End If

        ' Betreuer, Eigentuemer and Paechter all read cEDT_Bearbeiter but keep separate Ticks, so
        ' each control decides on its own whether to rebuild.
        If txtBetreuer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.cEDT_Bearbeiter, txtBetreuer.Ticks) Then

            DisplayMember.Clear()
            DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Bearbeiter))

            With txtBetreuer
                .Type = FilterTextBox.eType.ComboBoxType
                .OwnerForm = Me.ParentForm

                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.cEDT_Bearbeiter),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Bearbeiter),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.cEDT_Bearbeiter),
                          DisplayMember)
            End With
        Else
            With txtBetreuer
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.cEDT_Bearbeiter)
            End With
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBetreuer.DataTable, eComboDatasetTyp.cEDT_Bearbeiter, sValue) Then
            With txtBetreuer
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.cEDT_Bearbeiter, sValue)
            End With
        End If

        ' Value is assigned before the conditional Refresh, and Ticks is stored last, after the
        ' control shows the new value.
        With txtBetreuer
            .Value = sValue
            If .MustRefresh Then .Refresh()

            .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.cEDT_Bearbeiter)
        End With

    End Sub

    ''' <summary>
    ''' Same steps as FuelleBetreuer, including the Guid.Empty substitution, applied to
    ''' txtEigentuemer.
    ''' </summary>
    Private Sub FuelleEigentuemer(sValue As String)
        Dim DisplayMember As List(Of String) = New List(Of String)

        If sValue.Trim = "" Then
            Dim x As Guid = Guid.Empty
            sValue = x.ToString
        End If

        If txtEigentuemer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.cEDT_Bearbeiter, txtEigentuemer.Ticks) Then

            DisplayMember.Clear()
            DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Bearbeiter))

            With txtEigentuemer
                .Type = FilterTextBox.eType.ComboBoxType
                .OwnerForm = Me.ParentForm

                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.cEDT_Bearbeiter),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Bearbeiter),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.cEDT_Bearbeiter),
                          DisplayMember)

            End With
        Else
            With txtEigentuemer
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.cEDT_Bearbeiter)
            End With
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEigentuemer.DataTable, eComboDatasetTyp.cEDT_Bearbeiter, sValue) Then
            With txtEigentuemer
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.cEDT_Bearbeiter, sValue)
            End With
        End If

        With txtEigentuemer
            .Value = sValue
            If .MustRefresh Then .Refresh()

            .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.cEDT_Bearbeiter)
        End With

    End Sub

    ''' <summary>
    ''' Same steps as FuelleBetreuer, including the Guid.Empty substitution, applied to txtPaechter.
    ''' </summary>
    Private Sub FuellePaechter(sValue As String)
        Dim DisplayMember As List(Of String) = New List(Of String)

        If sValue.Trim = "" Then
            Dim x As Guid = Guid.Empty
            sValue = x.ToString
        End If

        If txtPaechter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.cEDT_Bearbeiter, txtPaechter.Ticks) Then

            DisplayMember.Clear()
            DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Bearbeiter))

            With txtPaechter
                .Type = FilterTextBox.eType.ComboBoxType
                .OwnerForm = Me.ParentForm

                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.cEDT_Bearbeiter),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.cEDT_Bearbeiter),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.cEDT_Bearbeiter),
                          DisplayMember)

            End With
        Else
            With txtPaechter
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.cEDT_Bearbeiter)
            End With
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtPaechter.DataTable, eComboDatasetTyp.cEDT_Bearbeiter, sValue) Then
            With txtPaechter
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.cEDT_Bearbeiter, sValue)
            End With
        End If

        With txtPaechter
            .Value = sValue
            If .MustRefresh Then .Refresh()

            .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.cEDT_Bearbeiter)
        End With

    End Sub


End Class
End Namespace
