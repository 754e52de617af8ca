' Decides whether the place-editing form holds unsaved edits by comparing the loaded Ort object
' with the current values of the form's input controls. Combo boxes are closed first so that their
' pending selections reach the controls. Pending geometry and coordinate state held in form fields
' is checked next, then the base fields, then the optional sections. Each optional section is
' compared only if its data-loaded flag is set and, for habitat and FFH, only if the view settings
' show it. The first mismatch fixes the result as True, and later comparisons are skipped.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components

Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Returns True as soon as any compared value differs from the stored Ort value, otherwise
    ''' False. Every comparison is guarded by Not retValue, so AndAlso short-circuits all remaining
    ''' comparisons and their CInt/CBool conversions once a difference is found.
    ''' </summary>
    Private Function HasChanges() As Boolean

        Dim retValue = False

        'close all Comboboxes to save the value
        Me.CloseCombos()

        ' Pending geometry or coordinate edits held in form fields count as changes even when no
        ' input control differs. Coordinates count only when _NewX or _NewY is nonzero, so 0/0
        ' means no new coordinates.
        If Not retValue AndAlso Not _NewGeometry Is Nothing Then retValue = True
        If Not retValue AndAlso (Not _NewX = 0 OrElse Not _NewY = 0) Then retValue = True
        If Not retValue AndAlso _DeleteCoords Then retValue = True
        If Not retValue AndAlso _DeleteGeometry Then retValue = True

        ' Both sides are trimmed, so a difference only in leading or trailing spaces, such as "Ort
        ' " against "Ort", is not reported.
        If Not retValue AndAlso Not Me.Ort.Ortsbezeichnung.Trim = Me.txtOrtsbezeichnung.Value.Trim Then retValue = True
        ' Hidden controls are skipped, so fields not shown in the current layout can never report
        ' a change; the outer single-line If tests visibility before the comparison runs.
        If Me.txtSynonyme.Visible Then If Not retValue AndAlso Not Me.Ort.Synonyme.Trim = Me.txtSynonyme.Value.Trim Then retValue = True
        If Not retValue AndAlso Not Me.Ort.Bemerkung.Trim = Me.txtBemerkung.Value.Trim Then retValue = True
        ' Non-string stored values are compared through their ToString text, so the control's
        ' trimmed text must equal that text exactly to count as unchanged.
        If Me.txtHoehe.Visible Then If Not retValue AndAlso Not Me.Ort.Hoehe.ToString.Trim = Me.txtHoehe.Value.Trim Then retValue = True
        If Me.txtNummer.Visible Then If Not retValue AndAlso Not Me.Ort.Nummer.Trim = Me.txtNummer.Value.Trim Then retValue = True
        If Not retValue AndAlso Not Me.Ort.ID_Toleranz.ToString.Trim = Me.txtToleranz.Value.Trim Then retValue = True
        If Not retValue AndAlso Not Me.Ort.ID_Qualitaet.ToString.Trim = Me.txtQualitaet.Value.Trim Then retValue = True
        If Me.txtRegion.Visible Then If Not retValue AndAlso Not Me.Ort.Region.Trim = Me.txtRegion.Value.Trim Then retValue = True
        If Me.txtBiotop.Visible Then If Not retValue AndAlso Not Me.Ort.Biotop.Trim = Me.txtBiotop.Value.Trim Then retValue = True

        ' The extra fields are compared only once _DataLoaded_WeitereDaten is set, so controls of
        ' a section that was never filled from the Ort are not compared at all.
        If _DataLoaded_WeitereDaten Then
            If Me.txtBetreuer.Visible Then If Not retValue AndAlso Not GUID_Equal(Me.Ort.GUID_Betreuer, Me.txtBetreuer.Value) Then retValue = True
            If Me.txtGewaesser.Visible Then If Not retValue AndAlso Not Me.Ort.Gewaesser.Trim = Me.txtGewaesser.Value.Trim Then retValue = True
            If Me.txtPaechter.Visible Then If Not retValue AndAlso Not GUID_Equal(Me.Ort.GUID_Paechter, Me.txtPaechter.Value) Then retValue = True
            If Me.txtEigentuemer.Visible Then If Not retValue AndAlso Not GUID_Equal(Me.Ort.GUID_Eigentuemer, Me.txtEigentuemer.Value) Then retValue = True
            If Me.txtLandschaftstyp.Visible Then If Not retValue AndAlso Not Me.Ort.ID_Landschaftstyp.ToString.Trim = Me.txtLandschaftstyp.Value.Trim Then retValue = True
            If Me.txtGewaessertyp.Visible Then If Not retValue AndAlso Not Me.Ort.ID_Gewaessertyp.ToString.Trim = Me.txtGewaessertyp.Value.Trim Then retValue = True
            If Me.txtKastentyp.Visible Then If Not retValue AndAlso Not Me.Ort.ID_Kastentyp.ToString.Trim = Me.txtKastentyp.Value.Trim Then retValue = True
            If Me.txtKastennummer.Visible Then If Not retValue AndAlso Not Me.Ort.KastenNummer.ToString.Trim = Me.txtKastennummer.Value.Trim Then retValue = True
            If Me.txtOrtsstatus.Visible Then If Not retValue AndAlso Not Me.Ort.ID_Status.ToString.Trim = Me.txtOrtsstatus.Value.Trim Then retValue = True
            If Me.txtBiberrevierdetail.Visible Then If Not retValue AndAlso Not Me.Ort.ID_Biberrevierdetail.ToString.Trim = Me.txtBiberrevierdetail.Value.Trim Then retValue = True
            ' The stored date is turned into text and the "00:00:00" time part is removed, so a
            ' value at midnight matches a control that shows only the date part. The rest of the
            ' formatting follows ToString and the current culture.
            If Me.txtGueltigAb.Visible Then If Not retValue AndAlso Not Me.Ort.Gueltig_Ab.ToString.Replace("00:00:00", "").Trim = Me.txtGueltigAb.Value.Trim Then retValue = True
            If Me.txtGueltigBis.Visible Then If Not retValue AndAlso Not Me.Ort.Gueltig_Bis.ToString.Replace("00:00:00", "").Trim = Me.txtGueltigBis.Value.Trim Then retValue = True
            ' The control text is converted with CBool before comparing with the stored flag, so
            ' it must be text that CBool accepts, such as "True", "False" or a number; other text
            ' throws InvalidCastException.
            If Me.txtSynchronisation.Visible Then If Not retValue AndAlso Not Me.Ort.Flag_Service = CBool(Me.txtSynchronisation.Value.Trim) Then retValue = True
            If Me.txtEinzugsgebiet.Visible Then If Not retValue AndAlso Not Me.Ort.ID_Einzugsgebiet.ToString.Trim = Me.txtEinzugsgebiet.Value.Trim Then retValue = True
            If Me.txtNaturraum.Visible Then If Not retValue AndAlso Not Me.Ort.ID_Naturraum.ToString.Trim = Me.txtNaturraum.Value.Trim Then retValue = True
            If Me.txtSchutzwuerdigkeit.Visible Then If Not retValue AndAlso Not Me.Ort.Flag_Schutzwuerdigkeit = CBool(Me.txtSchutzwuerdigkeit.Value.Trim) Then retValue = True
        End If

        'Habitatdaten
        If Me.Application.Optionen.ViewSettings.IsShowGebieteHabitat Then
            ' The habitat fields are compared only when the view settings show them and their data
            ' was loaded.
            If _DataLoaded_Habitatdaten Then
                ' The Tag is reset to "0" when it is not numeric so that CInt on it further down
                ' cannot fail. This runs even after a change has been found, and it modifies the
                ' control's Tag as a side effect.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtArt.Tag) Then Me.txtArt.Tag = "0"
                ' Detail values are looked up by numeric keys: GetWert yields text compared after
                ' trimming, and GetIDReferenz yields an integer compared with the CInt of the
                ' control's text.
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(120).Trim = Me.txtHerkunftsbezeichnung.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.ID_Art_Habitat = CInt(Me.txtArt.Tag) Then retValue = True
                If Not retValue AndAlso Not GUID_Equal(Me.Ort.GUID_Bearbeiter, Me.txtBearbeiter.Value) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(119).Trim = Me.txtDatum.Value.Trim Then retValue = True
                ' CInt requires the trimmed control text to hold a value convertible to an
                ' integer; empty or non-numeric text throws InvalidCastException instead of
                ' reporting a change.
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(118) = CInt(Me.txtPflanzengesellschaft.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(117).Trim = Me.txtPflanzengesellschaftSonstige.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(116) = CInt(Me.txtWasserhaushalt.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(115) = CInt(Me.txtLichtverhaeltnisse.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(114).Trim = Me.txtAusgangsgestein.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(113) = CInt(Me.txtNutzung.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(112) = CInt(Me.txtNutzungIntensitaet.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(110) = CInt(Me.txtVerteilungDerArt.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(111).Trim = Me.txtNutzungBemerkung.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(109) = CInt(Me.txtExposition.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(108).Trim = Me.txtInklination.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(107).Trim = Me.txtLagebeschreibung.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetIDReferenz(106) = CInt(Me.txtBeeintraechtigung.Value.Trim) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(103).Trim = Me.txtGefaehrdungSonstige.Value.Trim Then retValue = True
            End If
        End If

        'FFHMonitoring
        If Me.Application.Optionen.ViewSettings.IsShowGebieteFFH Then
            ' The FFH monitoring fields are compared only when the view settings show them and
            ' their data was loaded.
            If _DataLoaded_FFHMonitoring Then
                If Not retValue AndAlso Not Me.Ort.ID_Ort_FFH_BfN.Trim = Me.txtIDOrtFFHBFN.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.ID_Ort_FFH_Land.Trim = Me.txtIDOrtFFHLand.Value.Trim Then retValue = True
                ' These IDs are converted from the control value with CInt and compared as
                ' integers, so the control must hold integer-convertible text.
                If Not retValue AndAlso Not Me.Ort.ID_Art_FFH_BfN = CInt(Me.txtIDArtFFHBFN.Value) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.ID_LRT_FFH_BfN = CInt(Me.txtIDLRTFFHBFN.Value) Then retValue = True
                If Not retValue AndAlso Not Me.Ort.ID_LageFFHGebiet = CInt(Me.txtLageFFHGebiet.Value) Then retValue = True
                ' Check boxes are compared directly as Booleans against the stored flags, with no
                ' text conversion involved.
                If Not retValue AndAlso Not Me.Ort.Flag_FFHZeitraum_3 = Me.chkFFHZeitraum3.Checked Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Flag_FFHZeitraum_4 = Me.chkFFHZeitraum4.Checked Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Flag_FFHZeitraum_5 = Me.chkFFHZeitraum5.Checked Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Flag_FFHZeitraum_6 = Me.chkFFHZeitraum6.Checked Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Flag_FFHZeitraum_7 = Me.chkFFHZeitraum7.Checked Then retValue = True
                ' The remaining FFH fields are detail texts read by key through GetWert and
                ' compared after trimming both sides.
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(42).Trim = Me.txtBundesmonitoring.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(43).Trim = Me.txtLandesmonitoring.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(87).Trim = Me.txtErloschen.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(123).Trim = Me.txtVerlustgruende.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(88).Trim = Me.txtErsatzzeitpunkt.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(85).Trim = Me.txtKennungErsatzflaeche.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(84).Trim = Me.txtZusatzinfosVerlust.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(86).Trim = Me.txtVerlustzeitpunkt.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(124).Trim = Me.txtKennungUrsprungsflaeche.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(126).Trim = Me.txtFlaechengroesse.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(127).Trim = Me.txtFlaechengroesseUF.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(128).Trim = Me.txtLagebeschreibungFFH.Value.Trim Then retValue = True
                If Not retValue AndAlso Not Me.Ort.Details.GetWert(130).Trim = Me.txtMonitoringProjekt.Value.Trim Then retValue = True
            End If
        End If

        ' False here means no comparison found a difference: no pending geometry or coordinate
        ' edits, and no mismatch in any visible, loaded field.
        Return retValue

    End Function

End Class
