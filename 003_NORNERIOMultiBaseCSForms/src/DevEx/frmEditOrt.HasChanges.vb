' Supports the place editing form with four jobs: removing a geometry or a coordinate, editing the
' geometry on a map, helping with date editors and detecting unsaved changes. ClearGeometry and
' ClearKoordinates share the fields _NewGeometry, _OldGeometry, _NewX and _NewY and the flags
' _DeleteGeometry and _DeleteCoords. A point geometry counts as a coordinate, while any other
' geometry type counts as an area geometry, and each method refuses or skips the case that belongs
' to the other. SetGeometryMap lets the user draw one geometry and passes it on through
' SetNewGeometry. HasChanges reads the same fields and flags first and then compares the loaded
' Ort record with the visible editors, so whatever the clear and map methods set makes it report a
' change.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NetTopologySuite.Geometries

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Felder"

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Löschen einer Geometry
    ''' </summary>
    Private Sub ClearGeometry()
        ' Set when at least one held geometry is not a point; points are left to ClearKoordinates.
        Dim NeedsRemove As Boolean = False

        ' A form without edit rights never clears anything.
        If Not CanEdit Then
            Exit Sub
        End If

        ' There is nothing to delete when neither a newly drawn nor a loaded geometry exists.
        If _NewGeometry Is Nothing AndAlso _OldGeometry Is Nothing Then
            Exit Sub
        End If

        ' A removal that was already confirmed is not asked again.
        If _DeleteGeometry Then
            Exit Sub
        End If

        ' It is enough for either the new or the old geometry to be of a type other than Point. A
        ' form that holds only a point geometry exits below without a prompt.
        If Not _NewGeometry Is Nothing Then
            If Not _NewGeometry.OgcGeometryType = OgcGeometryType.Point Then
                NeedsRemove = True
            End If
        End If

        If Not _OldGeometry Is Nothing Then
            If Not _OldGeometry.OgcGeometryType = OgcGeometryType.Point Then
                NeedsRemove = True
            End If
        End If

        If Not NeedsRemove Then
            Exit Sub
        End If

        ' Only a Yes answer changes state; any other result leaves the geometries and flags as
        ' they were.
        If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Geometrie löschen?",
                                      "Möchten Sie die Geometrie wirklich löschen?",
                                      _App.Version.AppTitle,
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            ' Both references are cleared and _DeleteGeometry is set, so HasChanges reports a
            ' change even though no geometry is held any more.
            _NewGeometry = Nothing
            _OldGeometry = Nothing
            _DeleteGeometry = True
            ' Gebiete_Details receives Nothing for both arguments, so it matches the cleared
            ' fields.
            Gebiete_Details.SetNewGeometry(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Removes the point coordinate of the place after confirmation. While a non-point geometry
    ''' exists it refuses with a warning, because a coordinate may only be deleted for a place
    ''' without geometry.
    ''' </summary>
    Private Sub ClearKoordinates()
        ' NeedsNoRemove blocks the deletion; NeedsRemove says there is a coordinate to delete.
        Dim NeedsNoRemove As Boolean = False
        Dim NeedsRemove As Boolean = False

        If Not CanEdit Then
            Exit Sub
        End If

        ' When the geometry is already marked for deletion, the non-point check is skipped, so
        ' after a confirmed ClearGeometry the coordinate can be cleared as well.
        If Not _DeleteGeometry Then

            If Not _NewGeometry Is Nothing Then
                If Not _NewGeometry.OgcGeometryType = OgcGeometryType.Point Then
                    NeedsNoRemove = True
                End If
            End If

            If Not _OldGeometry Is Nothing Then
                If Not _OldGeometry.OgcGeometryType = OgcGeometryType.Point Then
                    NeedsNoRemove = True
                End If
            End If
        End If

        ' The warning is informational only: OK is the sole button, and the method returns without
        ' touching any field.
        If NeedsNoRemove Then
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Koordinate kann nicht gelöscht werden",
                                       "Es ist eine Geometrie für diesen Ort vorhanden." & vbNewLine & vbNewLine &
                                       "Sie können die Koordinate nur für einen Ort löschen, der keine Geometrie besitzt.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Exclamation,
                                       MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        ' Once _DeleteCoords is set, NeedsRemove stays False and the method exits without asking
        ' again.
        If Not _DeleteCoords Then

            ' check if there are X/Y Coordinates
            If Not _NewX = 0 Or Not _NewY = 0 Then
                ' Either axis being non-zero is enough, so X = 0 with Y = 5 still offers deletion,
                ' while a point stored exactly at 0/0 is treated as having no coordinate.
                NeedsRemove = True
            End If

            ' A point geometry is the coordinate in geometric form, so it also makes the
            ' coordinate deletable, even when _NewX and _NewY are 0.
            If Not _NewGeometry Is Nothing Then
                If _NewGeometry.OgcGeometryType = OgcGeometryType.Point Then
                    NeedsRemove = True
                End If
            End If

            If Not _OldGeometry Is Nothing Then
                If _OldGeometry.OgcGeometryType = OgcGeometryType.Point Then
                    NeedsRemove = True
                End If
            End If
        End If

        If Not NeedsRemove Then
            Exit Sub
        End If

        ' On Yes, every coordinate-related value is reset in one go, both in the fields and in the
        ' editors.
        If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Koordinate löschen?",
                                      "Möchten Sie die Koordinate wirklich löschen?",
                                      _App.Version.AppTitle,
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            _NewX = 0
            _NewY = 0
            _NewGeometry = Nothing
            _OldGeometry = Nothing
            ' The stored find point is reset to 0/0 with SRID 4326 rather than dropped, so
            ' _OldFundpunkt must not be Nothing here.
            _OldFundpunkt.SetNewFundpunkt(0, 0, 4326)
            ' _DeleteCoords makes HasChanges report a change even though _NewX and _NewY are now
            ' 0.
            _DeleteCoords = True
            ' The height and tolerance editors get the text 0, while the coordinate, LAEA and MTB
            ' editors get an empty text.
            txtHoehe.Value = "0"
            txtX.Value = ""
            txtY.Value = ""
            txtLAEA.Value = ""
            txtMTB.Value = ""
            txtToleranz.Value = CStr(0)
            ' Geometries are cleared too, because a point geometry was one of the cases that led
            ' here.
            Gebiete_Details.SetNewGeometry(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Opens the map dialog in edit mode. The parent place's geometry is shown as background and
    ''' the current geometry as the editable user geometry, and the one geometry the user leaves
    ''' drawn is applied.
    ''' </summary>
    Private Sub SetGeometryMap()
        Dim MyNewGeometry As Geometry = Nothing
        Dim Geom As Geometry = Nothing

        ' Without edit rights the map is not opened at all.
        If Not CanEdit Then
            Exit Sub
        End If

        With Map
            .AllowEdit = True
            ' All geometries are removed from Map first, so nothing from an earlier call shows up
            ' in this dialog.
            .ClearGeometries(NORNERIO.MultiBaseCS.UserControls.clsMap.eGeometrieTypes.Alle)
            .MapControlModus = NORNERIO.MultiBaseCS.UserControls.clsMap.eMapControlModus.Editieren
            .AllowUserDrawPolygons = True
            .AllowUserDrawLines = True
            .AllowUserDrawPoints = True
            .AllowUserDrawRects = True
            ' All four shape kinds may be drawn, but only one user geometry at a time, which
            ' matches the Count = 1 check after the dialog.
            .AllowUserDrawOnlyOne = True

            ' The parent geometry is fetched only for a non-empty parent GUID; otherwise Geom
            ' stays Nothing and no background is added.
            If Not clsGlobalFunctions.GUID_Empty(ValidGUID_Parent) Then
                Geom = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, ValidGUID_Parent)
            End If

            If Not Geom Is Nothing Then
                ' The parent geometry goes in through AddGeometrie, not AddUserGeometrie, so it is
                ' not among the UserGeometries read back below.
                .AddGeometrie(Geom, 30, True, True)
            End If

            If Not ValidGeometry Is Nothing Then
                ' ValidGeometry is passed through the factory's CreateGeometry before the map
                ' receives it as the user's starting geometry.
                .AddUserGeometrie(_App.NetObjects.Factory.CreateGeometry(ValidGeometry))
            End If

            ' Only a dialog result of True with exactly one user geometry is applied. Cancelling,
            ' or leaving zero geometries, keeps the current geometry untouched.
            If .ShowDialog(Me) = True Then
                If .UserGeometries.Count = 1 Then
                    MyNewGeometry = .UserGeometries(0)
                    ' The drawn geometry is applied with tolerance kind Kartenausschnitt and the
                    ' value 5, and then RefreshGeometryData runs on the new state.
                    SetNewGeometry(MyNewGeometry, eToleranz.Kartenausschnitt, 5)
                    RefreshGeometryData()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the editor's date, or Nothing when the editor has no value or holds Date.MinValue.
    ''' An empty editor and an unset value therefore look the same to callers such as
    ''' Nullable.Equals in HasChanges.
    ''' </summary>
    Private Shared Function DatumWert(Feld As DevExpress.XtraEditors.DateEdit) As Date?
        If Feld.EditValue Is Nothing Then Return Nothing
        If Feld.DateTime = Date.MinValue Then Return Nothing

        Return Feld.DateTime
    End Function

    ''' <summary>
    ''' Formats the date as dd.MM.yyyy, with day and month padded to two digits, or returns an empty
    ''' string when there is no date. This lets it be compared with dates stored as text in
    ''' Ort.Details.
    ''' </summary>
    Private Shared Function DatumText(Feld As DevExpress.XtraEditors.DateEdit) As String

        Dim d As Date? = DatumWert(Feld)

        If Not d.HasValue Then Return ""

        Return d.Value.ToString("dd.MM.yyyy")

    End Function

    ''' <summary>
    ''' Sets the editor from text. The trimmed text is used if IsDate accepts it under the current
    ''' culture; otherwise the editor is cleared. Text itself must not be Nothing, since Trim is
    ''' called on it.
    ''' </summary>
    Private Shared Sub DatumSetzen(Feld As DevExpress.XtraEditors.DateEdit, Text As String)

        If IsDate(Text.Trim) Then
            Feld.EditValue = CDate(Text.Trim)
        Else
            Feld.EditValue = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns True when anything in the form differs from the loaded Ort record.
    ''' </summary>
    Private Function HasChanges() As Boolean
        ' Every check below is guarded by Not MyChanges, so after the first difference the
        ' remaining comparisons are skipped and the result stays True.
        Dim MyChanges As Boolean = False

        ' CloseCombos runs before any editor is read, so every comparison sees the editor state
        ' after it.
        CloseCombos()

        ' wenn neue Geometry vorhanden ist, dann ist etwas geändert worden, egal was es ist
        If Not MyChanges Then
            If Not _NewGeometry Is Nothing Then
                MyChanges = True
            End If
        End If

        ' oder Koordinate geändert
        If Not MyChanges Then
            ' As in ClearKoordinates, a non-zero value on either axis counts. After a confirmed
            ' coordinate deletion both values are 0, and the _DeleteCoords check below takes over.
            If Not _NewX = 0 OrElse Not _NewY = 0 Then
                MyChanges = True
            End If
        End If

        ' löschen Koordinate
        If Not MyChanges Then
            If _DeleteCoords Then
                MyChanges = True
            End If
        End If

        ' löschen Geometry
        If Not MyChanges Then
            If _DeleteGeometry Then
                MyChanges = True
            End If
        End If

        ' ist etwas in den Feldern verändert worden?
        If Not MyChanges Then
            ' Text fields are compared after trimming both sides, so a value that differs only by
            ' leading or trailing spaces is not a change.
            If Not Ort.Ortsbezeichnung.Trim = txtOrtsbezeichnung.Value.Trim Then
                MyChanges = True
            End If
        End If

        ' Editors hidden for this kind of place are skipped, so whatever they contain never counts
        ' as a change.
        If txtSynonyme.Visible Then
            If Not MyChanges Then
                If Not Ort.Synonyme.Trim = txtSynonyme.Value.Trim Then
                    MyChanges = True
                End If
            End If
        End If

        If Not MyChanges Then
            If Not Ort.Bemerkung.Trim = txtBemerkung.Value.Trim Then
                MyChanges = True
            End If
        End If

        If txtHoehe.Visible Then
            If Not MyChanges Then
                ' Numeric fields are compared as text. Ort.Hoehe is turned into a string and
                ' matched against the trimmed editor text, so 120 and " 120 " are equal, but 120
                ' and 120.0 are not.
                If Not Ort.Hoehe.ToString().Trim = txtHoehe.Value.Trim Then
                    MyChanges = True
                End If
            End If
        End If

        If txtNummer.Visible Then
            If Not MyChanges Then
                If Not Ort.Nummer.Trim = txtNummer.Value.Trim Then
                    MyChanges = True
                End If
            End If
        End If

        If Not MyChanges Then
            ' Lookup editors are read through Wert and compared with the ID as text, so an ID of 3
            ' equals a Wert of "3".
            If Not Ort.ID_Toleranz.ToString().Trim = Wert(txtToleranz).Trim Then
                MyChanges = True
            End If
        End If

        If Not MyChanges Then
            If Not Ort.ID_Qualitaet.ToString().Trim = Wert(txtQualitaet).Trim Then
                MyChanges = True
            End If
        End If

        If txtRegion.Visible Then
            If Not MyChanges Then
                If Not Ort.Region.Trim = Wert(txtRegion).Trim Then
                    MyChanges = True
                End If
            End If
        End If

        If txtBiotop.Visible Then
            If Not MyChanges Then
                If Not Ort.Biotop.Trim = Wert(txtBiotop).Trim Then
                    MyChanges = True
                End If
            End If
        End If

        ' einige Felder gibt es nie für Fundpunkte oder nur in der FOP-Verwaltung
        If _DataLoaded_WeitereDaten Then

            ' This block runs only when the further data was loaded into the form, so editors that
            ' were never filled are not compared against the record.
            If txtBetreuer.Visible Then
                If Not MyChanges Then
                    ' Person references are compared as GUIDs with GUID_Equal rather than as text.
                    If Not clsGlobalFunctions.GUID_Equal(Ort.GUID_Betreuer, Wert(txtBetreuer)) Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtGewaesser.Visible Then
                If Not MyChanges Then
                    If Not Ort.Gewaesser.Trim = Wert(txtGewaesser).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtPaechter.Visible Then
                If Not MyChanges Then
                    If Not clsGlobalFunctions.GUID_Equal(Ort.GUID_Paechter, Wert(txtPaechter)) Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtEigentuemer.Visible Then
                If Not MyChanges Then
                    If Not clsGlobalFunctions.GUID_Equal(Ort.GUID_Eigentuemer, Wert(txtEigentuemer)) Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtLandschaftstyp.Visible Then
                If Not MyChanges Then
                    If Not Ort.ID_Landschaftstyp.ToString().Trim = Wert(txtLandschaftstyp).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtGewaessertyp.Visible Then
                If Not MyChanges Then
                    If Not Ort.ID_Gewaessertyp.ToString().Trim = Wert(txtGewaessertyp).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtKastentyp.Visible Then
                If Not MyChanges Then
                    If Not Ort.ID_Kastentyp.ToString().Trim = Wert(txtKastentyp).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtKastennummer.Visible Then
                If Not MyChanges Then
                    If Not Ort.KastenNummer.ToString().Trim = txtKastennummer.Value.Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtOrtsstatus.Visible Then
                If Not MyChanges Then
                    If Not Ort.ID_Status.ToString().Trim = Wert(txtOrtsstatus).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtBiberrevierdetail.Visible Then
                If Not MyChanges Then
                    If Not Ort.ID_Biberrevierdetail.ToString().Trim = Wert(txtBiberrevierdetail).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtGueltigAb.Visible Then
                If Not MyChanges Then
                    ' Nullable.Equals treats two missing dates as equal, and DatumWert maps an
                    ' empty editor to Nothing. An unset Gueltig_Ab with an empty editor is
                    ' therefore no change.
                    If Not Nullable.Equals(Ort.Gueltig_Ab, DatumWert(txtGueltigAb)) Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtGueltigBis.Visible Then
                If Not MyChanges Then
                    If Not Nullable.Equals(Ort.Gueltig_Bis, DatumWert(txtGueltigBis)) Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtSynchronisation.Visible Then
                If Not MyChanges Then
                    ' The editor value is turned into a Boolean with CBool before the comparison,
                    ' so its trimmed text has to be something CBool accepts, such as True, False
                    ' or a number.
                    If Not (Ort.Flag_Service = CBool(Wert(txtSynchronisation).Trim)) Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtEinzugsgebiet.Visible Then
                If Not MyChanges Then
                    If Not Ort.ID_Einzugsgebiet.ToString().Trim = Wert(txtEinzugsgebiet).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtNaturraum.Visible Then
                If Not MyChanges Then
                    If Not Ort.ID_Naturraum.ToString().Trim = Wert(txtNaturraum).Trim Then
                        MyChanges = True
                    End If
                End If
            End If

            If txtSchutzwuerdigkeit.Visible Then
                If Not MyChanges Then
                    If Not (Ort.Flag_Schutzwuerdigkeit = CBool(Wert(txtSchutzwuerdigkeit).Trim)) Then
                        MyChanges = True
                    End If
                End If
            End If
        End If

        ' Habitat fields are compared only when the option shows them and their data was loaded.
        If (Application.Optionen.ViewSettings.IsShowGebieteHabitat _
           AndAlso _DataLoaded_Habitatdaten) Then

            ' A non-numeric tag on txtArt is replaced by 0, so the CInt below gets a number and
            ' compares as 0 against ID_Art_Habitat. This write to the tag happens even when a
            ' change was already found.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Tag) Then
                txtArt.Tag = "0"
            End If

            If Not MyChanges Then
                ' Ort.Details entries are addressed by number, and each number is matched to one
                ' editor here. GetWert gives an entry's text and GetIDReferenz its referenced ID.
                If Not Ort.Details.GetWert(120).Trim = txtHerkunftsbezeichnung.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.ID_Art_Habitat = CInt(txtArt.Tag) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not clsGlobalFunctions.GUID_Equal(Ort.GUID_Bearbeiter, Wert(txtBearbeiter)) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                ' This detail holds a date as text, so it is compared against the editor's
                ' dd.MM.yyyy text.
                If Not Ort.Details.GetWert(119).Trim = DatumText(txtDatum).Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                ' Reference details are compared as integers, so the editor's Wert text is
                ' converted with CInt first.
                If Not Ort.Details.GetIDReferenz(118) = CInt(Wert(txtPflanzengesellschaft).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(117).Trim = txtPflanzengesellschaftSonstige.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetIDReferenz(116) = CInt(Wert(txtWasserhaushalt).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetIDReferenz(115) = CInt(Wert(txtLichtverhaeltnisse).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(114).Trim = txtAusgangsgestein.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetIDReferenz(113) = CInt(Wert(txtNutzung).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetIDReferenz(112) = CInt(Wert(txtNutzungIntensitaet).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetIDReferenz(110) = CInt(Wert(txtVerteilungDerArt).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(111).Trim = txtNutzungBemerkung.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetIDReferenz(109) = CInt(Wert(txtExposition).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(108).Trim = txtInklination.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(107).Trim = txtLagebeschreibung.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetIDReferenz(106) = CInt(Wert(txtBeeintraechtigung).Trim) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(103).Trim = txtGefaehrdungSonstige.Value.Trim Then
                    MyChanges = True
                End If
            End If

        End If

        If (Application.Optionen.ViewSettings.IsShowGebieteFFH _
           AndAlso _DataLoaded_FFHMonitoring) Then

            ' Like the habitat fields, the FFH monitoring fields are compared only when the
            ' options show them and their data was loaded.
            If Not MyChanges Then
                If Not Ort.ID_Ort_FFH_BfN.Trim = txtIDOrtFFHBFN.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.ID_Ort_FFH_Land.Trim = txtIDOrtFFHLand.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.ID_Art_FFH_BfN = CInt(Wert(txtIDArtFFHBFN)) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.ID_LRT_FFH_BfN = CInt(Wert(txtIDLRTFFHBFN)) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.ID_LageFFHGebiet = CInt(Wert(txtLageFFHGebiet)) Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                ' Checkbox flags are compared directly with the Checked state.
                If Not Ort.Flag_FFHZeitraum_3 = chkFFHZeitraum3.Checked Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Flag_FFHZeitraum_4 = chkFFHZeitraum4.Checked Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Flag_FFHZeitraum_5 = chkFFHZeitraum5.Checked Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Flag_FFHZeitraum_6 = chkFFHZeitraum6.Checked Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Flag_FFHZeitraum_7 = chkFFHZeitraum7.Checked Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                ' These lookup editors are matched against text details, so Wert is compared with
                ' GetWert as strings and is not converted to a number.
                If Not Ort.Details.GetWert(42).Trim = Wert(txtBundesmonitoring).Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(43).Trim = Wert(txtLandesmonitoring).Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(87).Trim = Wert(txtErloschen).Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(123).Trim = Wert(txtVerlustgruende).Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                ' Date details use DatumText, so an empty editor equals an empty stored text, and
                ' a filled one must match the dd.MM.yyyy text exactly.
                If Not Ort.Details.GetWert(88).Trim = DatumText(txtErsatzzeitpunkt).Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(85).Trim = txtKennungErsatzflaeche.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(84).Trim = txtZusatzinfosVerlust.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(86).Trim = DatumText(txtVerlustzeitpunkt).Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(124).Trim = txtKennungUrsprungsflaeche.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(126).Trim = txtFlaechengroesse.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(127).Trim = txtFlaechengroesseUF.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(128).Trim = txtLagebeschreibungFFH.Value.Trim Then
                    MyChanges = True
                End If
            End If

            If Not MyChanges Then
                If Not Ort.Details.GetWert(130).Trim = txtMonitoringProjekt.Value.Trim Then
                    MyChanges = True
                End If
            End If

        End If

        ' False only when all four geometry and coordinate checks found nothing and every compared
        ' field matched.
        Return MyChanges
    End Function

#End Region

End Class
End Namespace
