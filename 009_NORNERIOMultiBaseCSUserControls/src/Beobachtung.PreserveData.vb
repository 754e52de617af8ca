' Edits one observation record in this user control: it picks the find point through a coordinate
' dialog, edits the entry name and the extra observers through input dialogs, and saves or
' restores carried-over field values. ShowRasterAssistent maps the tolerance text to a raster
' depth, opens the dialog, and turns its result back into a tolerance and depth for Set_Fundpunkt.
' WritePreserveDataToRegistry hands _Beobachtung to a shared function.
' LoadPreserveDataFromRegistry reads stored values through Optionen.NewDataPreserveFields into the
' same _Beobachtung object. Every method works on the shared _Beobachtung and _App fields.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Seeds the dialog with the current find point and a TK25 raster prefix chosen from the
    ''' tolerance text. On OK it stores either exact coordinates or a raster-derived tolerance; on
    ''' Cancel the record is left unchanged.
    ''' </summary>
    Public Sub ShowRasterAssistent()
        Dim xWGS84 As Double, yWGS84 As Double
        Dim Toleranz As clsEnums.eToleranz
        Dim Raster_neu As String
        ' Infers Integer from the literal. It holds the raster depth that is passed to
        ' Set_Fundpunkt as its last argument.
        Dim x_Neu = 0
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim FRMAssistent = New DevEx.frmKoordinaten With {.Application = _App, .xWGS84 = _Fundpunkt.X, .yWGS84 = _Fundpunkt.Y}
        ' Text that is not a number counts as 0 and falls to Case Else, depth 5. Higher tolerance
        ' codes give shorter raster prefixes: for example 4 gives TK25RasterValue(3), and 9 or 8
        ' give an empty raster.
        Select Case If(IsNumber(txtToleranz.Value.Trim), CInt(txtToleranz.Value.Trim), 0)
            Case 9, 8
                FRMAssistent.Raster = ""
            Case 7, 6
                FRMAssistent.Raster = _Fundpunkt.TK25RasterValue(1)
            Case 5
                FRMAssistent.Raster = _Fundpunkt.TK25RasterValue(2)
            Case 4
                FRMAssistent.Raster = _Fundpunkt.TK25RasterValue(3)
            Case 3
                FRMAssistent.Raster = _Fundpunkt.TK25RasterValue(4)
            Case Else
                FRMAssistent.Raster = _Fundpunkt.TK25RasterValue(5)
        End Select
        ' Restores the normal cursor before the modal dialog opens, so the wait cursor shows only
        ' while the form is built.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        If FRMAssistent.ShowDialog = DialogResult.OK Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Select Case FRMAssistent.Result
                Case DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Koordinaten, DevEx.frmKoordinaten.Result_frmAssiKoordinaten.GeoGrKoordinaten
                    ' Both coordinate result kinds are stored with the finest tolerance and depth
                    ' 5, whatever raster the dialog still holds.
                    Set_Fundpunkt(FRMAssistent.xWGS84, FRMAssistent.yWGS84, clsEnums.eToleranz.genau_bis_100_m, 5)
                Case DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Raster
                    x_Neu = FRMAssistent.Raster.Length
                    ' A raster of just "0" is the whole sheet (depth 0, Raster (MTB)). Otherwise the
                    ' depth is the string length, e.g. a quadrant "2" gives Raster (Quadrant), a
                    ' 3-character raster Raster (16tel Quadrant) and anything over 5 genau (bis 100m).
                    If x_Neu = 1 And FRMAssistent.Raster.Trim = "0" Then x_Neu = 0
                    ' Continues the mapping given above: a 4-character raster gives
                    ' genau_500_bis_1000_m and a 5-character raster gives genau_100_bis_500_m.
                    Select Case x_Neu
                        Case 0
                            Toleranz = clsEnums.eToleranz.Raster_MTB
                        Case 1
                            Toleranz = clsEnums.eToleranz.Raster_Quadrant
                        Case 2
                            Toleranz = clsEnums.eToleranz.Raster_4tel_Quadrant
                        Case 3
                            Toleranz = clsEnums.eToleranz.Raster_16tel_Quadrant
                        Case 4
                            Toleranz = clsEnums.eToleranz.genau_500_bis_1000_m
                        Case 5
                            Toleranz = clsEnums.eToleranz.genau_100_bis_500_m
                        Case Else
                            Toleranz = clsEnums.eToleranz.genau_bis_100_m
                    End Select
                    ' Passes the computed depth x_Neu here, where the coordinate branch passes a
                    ' fixed 5.
                    Set_Fundpunkt(FRMAssistent.xWGS84, FRMAssistent.yWGS84, Toleranz, x_Neu)
            End Select
        End If
        ' Disposes the dialog on both paths, OK and Cancel.
        FRMAssistent?.Dispose()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Shows the entry name in an input dialog. The dialog is read-only when CanEditBeobachtung is
    ''' false, so the user can look but not change. It exits before showing anything when there is
    ''' no record or the name is blank, so an empty name cannot be filled in here.
    ''' </summary>
    Private Sub EditErfassungsname()
        If _Beobachtung Is Nothing Then Exit Sub
        If _Beobachtung.Erfassungsname.Trim = "" Then Exit Sub
        Dim FRM_Input = New frmInput With {.Title = _App.Version.AppTitle, .IsReadOnly = Not CanEditBeobachtung, .IsHeaderVisible = True, .HeaderText = "Erfassungsname", .Value = _Beobachtung.Erfassungsname}
        ' Stores the dialog value as returned, with no trimming.
        If FRM_Input.ShowDialog = DialogResult.OK Then _Beobachtung.Erfassungsname = FRM_Input.Value
        FRM_Input?.Dispose()
    End Sub
    ''' <summary>
    ''' Edits the extra observers text and keeps the observer label and its tooltip in step with it.
    ''' It does nothing unless the record may be edited.
    ''' </summary>
    Private Sub EditWeitereBeobachter()
        If Not CanEditBeobachtung Then Exit Sub
        Dim FRM_Input = New frmInputExt(_App.Version.AppTitle, "Weitere Beobachter", _Beobachtung.Zusatz_WeitereBeobachter)
        If FRM_Input.ShowDialog = DialogResult.OK Then
            ' Compares trimmed, lower-cased text, so a change only in letter case or surrounding
            ' spaces counts as no change. For example "Meier " against "meier" keeps the old value
            ' and leaves the label as it is.
            If _Beobachtung.Zusatz_WeitereBeobachter.Trim.ToLower <> FRM_Input.Value.Trim.ToLower Then
                _Beobachtung.Zusatz_WeitereBeobachter = FRM_Input.Value
                If Not _Beobachtung.Zusatz_WeitereBeobachter.Trim = "" Then
                    ' The "(+)" suffix marks that extra observers exist, and the tooltip shows
                    ' their trimmed names.
                    lblBeobachter.Text = "Beobachter (+)"
                    ToolTip.SetToolTip(lblBeobachter, _Beobachtung.Zusatz_WeitereBeobachter.Trim)
                Else
                    lblBeobachter.Text = "Beobachter"
                    ToolTip.SetToolTip(lblBeobachter, "")
                End If
            End If
            ' Refreshes the detail info after any OK, even when the value was left unchanged.
            RefreshDetailInfos(eDetailModus.InfoBeobachtung)
        End If
        FRM_Input?.Dispose()
    End Sub
    ''' <summary>
    ''' Hands the whole current record to the shared function. With no record it returns without
    ''' writing anything.
    ''' </summary>
    Public Sub WritePreserveDataToRegistry()
        If _Beobachtung Is Nothing Then Exit Sub
        Application.NetObjects.Functions.WritePreserveDataToRegistry(_Beobachtung)
    End Sub
    ''' <summary>
    ''' Fills the already existing _Beobachtung from stored strings. Each group is gated by its
    ''' IsPreserve flag, and many also by whether the field is shown or required. Numeric fields are
    ''' applied only when the stored text passes IsNumber, so empty or garbled values leave the
    ''' record's current value. _Beobachtung is not checked for Nothing, so callers must set it
    ''' first.
    ''' </summary>
    Private Sub LoadPreserveDataFromRegistry()

        Dim Datum, Monat, OrtGUID, Basisort, Longitude, Latitude, Tolerance As String
        ' Hoehe starts empty so that, when the height field is hidden, IsNumber fails further down
        ' and the height is cleared.
        Dim Hoehe = ""

        If Optionen.NewDataPreserveFields.IsPreserveDatum Then
            ' Passing Nothing as the second argument reads values that do not depend on the
            ' category. The species-related fields below pass ID_Kategorie instead, so they are
            ' kept per category.
            Datum = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Datum, Nothing)
            Monat = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.MonatJahr, Nothing)
            If IsDate(Datum) Then
                ' This minimum-date text is treated as "no day date", and the record falls back to
                ' month and year, just like text that is not a date.
                If Datum = "01.01.0001 00:00:00" Then
                    _Beobachtung.Datum = Nothing
                    If Monat <> "" Then _Beobachtung.SetMonatJahrFromText(Monat)
                Else
                    _Beobachtung.Datum = CDate(Datum)
                End If
            Else
                ' When the stored date is unusable, month and year come from the stored text if
                ' there is any; otherwise both are cleared.
                _Beobachtung.Datum = Nothing
                If Monat <> "" Then
                    _Beobachtung.SetMonatJahrFromText(Monat)
                Else
                    _Beobachtung.Monat = Nothing
                    _Beobachtung.Jahr = Nothing
                End If
            End If
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Datum, Nothing)) Then _Beobachtung.ID_GenauigkeitDatum = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Datum, Nothing)
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBeobachter Then _Beobachtung.GUID_Beobachter = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Beobachter, Nothing)
        ' Bestimmer, Quelle, Herkunft and Einheit are restored when their field is either shown or
        ' required. WeitereBeobachter and Sammlung are restored only when shown.
        If Optionen.ViewControlSettings.IsBestimmer Or Optionen.RequiredFields.Bestimmer Then
            If Optionen.NewDataPreserveFields.IsPreserveBestimmer Then _Beobachtung.GUID_Bestimmer = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Bestimmer, Nothing)
        End If
        If Optionen.ViewControlSettings.IsWeitereBeobachter Then
            If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter Then _Beobachtung.Zusatz_WeitereBeobachter = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.WeitereBeobachter, Nothing)
        End If
        If Optionen.ViewControlSettings.IsSammlung Then
            If Optionen.NewDataPreserveFields.IsPreserveSammlung Then _Beobachtung.GUID_Sammlung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Sammlung, Nothing)
        End If
        If Optionen.ViewControlSettings.IsQuelle Or Optionen.RequiredFields.Quelle Then
            If Optionen.NewDataPreserveFields.IsPreserveQuelle Then _Beobachtung.Quelle = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Quelle, Nothing)
        End If
        If Optionen.ViewControlSettings.IsHerkunft Or Optionen.RequiredFields.Herkunft Then
            If Optionen.NewDataPreserveFields.IsPreserveHerkunft Then _Beobachtung.GUID_Herkunft = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Herkunft, Nothing)
        End If
        If Optionen.NewDataPreserveFields.IsPreserveArt Then
            ' The species is restored first. The Negativnachweis, NichtKartiert and DummyArt
            ' checks below read flags on the record only after this assignment.
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, ID_Kategorie)) Then _Beobachtung.ID_Art = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, _Beobachtung.ID_Kategorie)
            If _Beobachtung.IsNegativnachweis Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_Negativnachweis, ID_Kategorie)) Then _Beobachtung.ID_Art_Negativnachweis = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_Negativnachweis, _Beobachtung.ID_Kategorie)
            End If
            If _Beobachtung.IsNichtKartiert Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_NichtKartiert, ID_Kategorie)) Then _Beobachtung.ID_Art_NichtKartiert = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art_NichtKartiert, _Beobachtung.ID_Kategorie)
            End If
            If _Beobachtung.IsDummyArt Then
                ' Adds the stored dummy species only when its text is not blank.
                If Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.DummyArt, ID_Kategorie).Trim <> "" Then _Beobachtung.Add_DummyArt(ID_Kategorie, Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.DummyArt, _Beobachtung.ID_Kategorie))
            End If
        End If
        If Optionen.NewDataPreserveFields.IsPreserveNachweistyp Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, ID_Kategorie)) Then _Beobachtung.ID_Nachweistyp = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, _Beobachtung.ID_Kategorie)
        End If
        If Optionen.NewDataPreserveFields.IsPreserveVerhalten Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, ID_Kategorie)) Then _Beobachtung.ID_Verhalten = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, _Beobachtung.ID_Kategorie)
        End If
        If Optionen.NewDataPreserveFields.IsPreserveReproduktion Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, ID_Kategorie)) Then _Beobachtung.ID_Reproduktion = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, _Beobachtung.ID_Kategorie)
        End If
        If Optionen.ViewControlSettings.IsEinheit Or Optionen.RequiredFields.Einheit Then
            If Optionen.NewDataPreserveFields.IsPreserveEinheit Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, ID_Kategorie)) Then _Beobachtung.ID_Einheit = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, _Beobachtung.ID_Kategorie)
            End If
        End If

        ' The four substrate-related fields below apply only to plants and fungi. Each has its own
        ' Select with the same category gate and its own visibility and preserve flags.
        Select Case ID_Kategorie
            Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                If Optionen.ViewControlSettings.IsSubstrat Then
                    If Optionen.NewDataPreserveFields.IsPreserveSubstrat Then
                        If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, ID_Kategorie)) Then _Beobachtung.ID_Substrat = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, _Beobachtung.ID_Kategorie)
                    End If
                End If
        End Select

        Select Case ID_Kategorie
            Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                If Optionen.ViewControlSettings.IsSubstratzustand Then
                    If Optionen.NewDataPreserveFields.IsPreserveSubstratzustand Then
                        If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, ID_Kategorie)) Then _Beobachtung.ID_Substratzustand = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, _Beobachtung.ID_Kategorie)
                    End If
                End If
        End Select

        Select Case ID_Kategorie
            Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                If Optionen.ViewControlSettings.IsTraegerbaum Then
                    If Optionen.NewDataPreserveFields.IsPreserveTraegerbaum Then
                        If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, ID_Kategorie)) Then _Beobachtung.ID_Traegerbaum = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, _Beobachtung.ID_Kategorie)
                    End If
                End If
        End Select

        Select Case ID_Kategorie
            Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                If Optionen.ViewControlSettings.IsDeckungsgrad Then
                    If Optionen.NewDataPreserveFields.IsPreserveDeckungsgrad Then
                        If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, ID_Kategorie)) Then _Beobachtung.ID_Deckungsgrad = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, _Beobachtung.ID_Kategorie)
                    End If
                End If
        End Select

        Dim check_IsFledermaus = False
        ' Whether the species is a bat comes from the record's ID_Art restored above, not from
        ' txtArt, which still shows the previous record. A non-numeric value counts as not a bat.
        If IsNumber(_Beobachtung.ID_Art) Then check_IsFledermaus = BaseClasses.clsGlobalFunctions.IsFledermaus(CInt(_Beobachtung.ID_Art), _App)
        ' The roost type is restored only for bats. With the flag false, the stored value is
        ' ignored.
        If check_IsFledermaus Then
            If Optionen.NewDataPreserveFields.IsPreserveQuartiertyp Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, ID_Kategorie)) Then _Beobachtung.ID_Quartiertyp = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, _Beobachtung.ID_Kategorie)
            End If
        End If

        ' Count precision, minimum and maximum are each applied separately. A numeric minimum with
        ' an empty maximum sets only AnzahlMin. CInt rounds numbers that are not whole.
        If Optionen.NewDataPreserveFields.IsPreserveAnzahl Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Anzahl, Nothing)) Then _Beobachtung.ID_GenauigkeitAnzahl = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Anzahl, Nothing)
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Min, Nothing)) Then _Beobachtung.AnzahlMin = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Min, Nothing))
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Max, Nothing)) Then _Beobachtung.AnzahlMax = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Anzahl_Max, Nothing))
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBemerkung Then _Beobachtung.Bemerkung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Bemerkung, Nothing)

        ' Restores the linked place. A non-empty place GUID is set together with the base-place
        ' flag; an empty one clears the link.
        If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
            OrtGUID = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Ort, Nothing)
            Basisort = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Flag_Basisort, Nothing)
            ' An empty flag becomes "0" so that CBool gives False instead of failing on "".
            If Basisort = "" Then Basisort = "0"
            If Not Standard.Components.clsGlobalFunctions.GUID_Empty(OrtGUID) Then
                _Beobachtung.Set_GUID_Ort(OrtGUID, CBool(Basisort))
            Else
                _Beobachtung.Set_GUID_Ort("", False)
            End If
            ' Coordinates and height are restored only when no place is linked or the place is a
            ' base place. For an ordinary linked place, the stored point is not applied.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(OrtGUID) OrElse CBool(Basisort) Then
                Longitude = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.xWGS84, Nothing)
                Latitude = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.yWGS84, Nothing)
                Tolerance = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Toleranz, Nothing)
                ' Both coordinates must be numeric. With a numeric tolerance the point is set with
                ' SRID 4326 (WGS84) and that tolerance, and ID_Toleranz is also set; otherwise the
                ' call without a tolerance is used.
                If IsNumber(Longitude) AndAlso IsNumber(Latitude) Then
                    If IsNumber(Tolerance) Then
                        _Beobachtung.SetNewFundpunkt(CDbl_DE(Longitude), CDbl_DE(Latitude), 4326, CType(CInt(Tolerance), eToleranz))
                        _Beobachtung.ID_Toleranz = CInt(Tolerance)
                    Else
                        _Beobachtung.SetNewFundpunkt(CDbl_DE(Longitude), CDbl_DE(Latitude), Nothing)
                    End If
                End If
                ' Height is read only when the height field is shown. If it is not numeric,
                ' including the empty default, the record's height is cleared.
                If Optionen.ViewControlSettings.IsHoehe Then Hoehe = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Hoehe, Nothing)
                If IsNumber(Hoehe) Then
                    _Beobachtung.Hoehe = CInt(Hoehe)
                Else
                    _Beobachtung.Hoehe = Nothing
                End If
            End If
        End If

        If Optionen.NewDataPreserveFields.IsPreserveOrtsbezeichnung Then
            ' Uses the record's GUID_Ort and Flag_Basisort, so it depends on the place block above
            ' having run first. When place data is not preserved, the record's existing place
            ' decides. Region and Biotop below follow the same rule and are also gated by
            ' visibility.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) OrElse _Beobachtung.Flag_Basisort Then
                _Beobachtung.Ortsbezeichnung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Ortsbezeichnung, Nothing)
            End If
        End If
        If Optionen.ViewControlSettings.IsRegion Then
            If Optionen.NewDataPreserveFields.IsPreserveRegion Then
                If Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) OrElse _Beobachtung.Flag_Basisort Then
                    _Beobachtung.Region = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Region, Nothing)
                End If
            End If
        End If
        If Optionen.ViewControlSettings.IsBiotop Then
            If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
                If Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) OrElse _Beobachtung.Flag_Basisort Then
                    _Beobachtung.Biotop = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Biotop, Nothing)
                End If
            End If
        End If
    End Sub
End Class
