' Fills the fields of a new observation record (_Beobachtung) with values kept from earlier
' entries, read as text through Optionen.NewDataPreserveFields.Data. Each group of fields is taken
' over only when its IsPreserve flag is set, and many groups also need the field to be shown in
' the view or marked as required. Numeric and date text is checked with IsNumber or IsDate before
' conversion, so unusable text leaves the current value alone. Species-related values are looked
' up per category via ID_Kategorie. Location data is applied before the place name, region and
' biotope, because those three are only filled when the record ends up with no place GUID or has
' Flag_Basisort set.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls.DevEx

Namespace DevEx
Partial Public Class Beobachtung
    Inherits ctlBase

    Private Const cRandWurzel As Integer = 10
    Private Const cAbstandSpalte As Integer = 16

#Region "Neue Datensätze vorbelegen"
    ''' <summary>
    ''' Writes every value straight into _Beobachtung and returns nothing; flags such as
    ''' IsNegativnachweis, IsNichtKartiert and IsDummyArt are read from the record, so it must
    ''' already carry its category and those flags when this runs.
    ''' </summary>
    Private Sub LoadPreserveDataFromRegistry()


        Dim Datum As String, MonatJahr As String, GUID_Ort As String, Verifiziert As String
        Dim Rechtswert As String, Hochwert As String, EPSG As String
        Dim Ortsbezeichnung As String
        Dim Hoehe As String = ""
        Dim Biotop As String

        Dim Vorhanden As Boolean

        If Optionen.NewDataPreserveFields.IsPreserveDatum Then
            Datum = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Datum, Nothing)
            MonatJahr = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.MonatJahr, Nothing)
            If IsDate(Datum) Then
                ' This text is how the default Date value prints, so it is treated as "no exact
                ' date": the date is cleared and only a stored month/year text is applied; if that
                ' text is empty, Monat and Jahr are left as they were.
                If Datum = "01.01.0001 00:00:00" Then
                    _Beobachtung.Datum = Nothing
                    If MonatJahr <> "" Then
                        _Beobachtung.SetMonatJahrFromText(MonatJahr)
                    End If
                Else
                    _Beobachtung.Datum = CDate(Datum)
                End If
            Else
                ' Unlike the branch above, an empty MonatJahr here clears both Monat and Jahr, so
                ' a stored non-date with no month/year removes any partial date.
                _Beobachtung.Datum = Nothing
                If MonatJahr <> "" Then
                    _Beobachtung.SetMonatJahrFromText(MonatJahr)
                Else
                    _Beobachtung.Monat = Nothing
                    _Beobachtung.Jahr = Nothing
                End If
            End If
            ' The date accuracy is only taken over together with the date, and non-numeric text
            ' keeps the record's current value.
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GenauigkeitDatum, Nothing)) Then
                _Beobachtung.ID_GenauigkeitDatum = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GenauigkeitDatum, Nothing))
            End If
        End If

        ' The observer GUID text is assigned as stored, even when empty, and no view or
        ' required-field setting is checked.
        If Optionen.NewDataPreserveFields.IsPreserveBeobachter Then
            _Beobachtung.GUID_Beobachter = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Beobachter, Nothing)
        End If

        ' A field counts as present when it is visible or required, so a hidden but required
        ' Bestimmer is still prefilled; the same pattern is repeated for Quelle, Herkunft and
        ' Einheit.
        Vorhanden = Optionen.ViewControlSettings.IsBestimmer
        If Optionen.RequiredFields.Bestimmer = True Then Vorhanden = True

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveBestimmer Then
                _Beobachtung.GUID_Bestimmer = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Bestimmer, Nothing)
            End If
        End If

        ' Weitere Beobachter and Sammlung depend only on visibility; being required does not make
        ' them present.
        If Optionen.ViewControlSettings.IsWeitereBeobachter Then
            If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter Then
                _Beobachtung.Zusatz_WeitereBeobachter = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.WeitereBeobachter, Nothing)
            End If
        End If

        If Optionen.ViewControlSettings.IsSammlung Then
            If Optionen.NewDataPreserveFields.IsPreserveSammlung Then
                _Beobachtung.GUID_Sammlung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Sammlung, Nothing)
            End If
        End If

        Vorhanden = Optionen.ViewControlSettings.IsQuelle
        If Optionen.RequiredFields.Quelle = True Then Vorhanden = True

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveQuelle Then
                _Beobachtung.Quelle = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Quelle, Nothing)
            End If
        End If

        Vorhanden = Optionen.ViewControlSettings.IsHerkunft
        If Optionen.RequiredFields.Herkunft = True Then Vorhanden = True

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveHerkunft Then
                _Beobachtung.GUID_Herkunft = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Herkunft, Nothing)
            End If
        End If

        ' The check reads the value for ID_Kategorie while the assignment reads it for
        ' _Beobachtung.ID_Kategorie, so the stored species is per category and a species kept for
        ' one category is not applied under another.
        If Optionen.NewDataPreserveFields.IsPreserveArt Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, ID_Kategorie)) Then
                _Beobachtung.ID_Art = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Art, _Beobachtung.ID_Kategorie))
            End If
            ' The negative-record and not-mapped species are only restored when the record already
            ' has the matching flag set, so these values are ignored for ordinary records.
            If _Beobachtung.IsNegativnachweis Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_ArtNegativnachweis, ID_Kategorie)) Then
                    _Beobachtung.ID_Art_Negativnachweis = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_ArtNegativnachweis, _Beobachtung.ID_Kategorie))
                End If
            End If
            If _Beobachtung.IsNichtKartiert Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_ArtNichtKartiert, ID_Kategorie)) Then
                    _Beobachtung.ID_Art_NichtKartiert = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_ArtNichtKartiert, _Beobachtung.ID_Kategorie))
                End If
            End If
            ' A dummy species is added only when its stored text is non-blank after trimming;
            ' whitespace-only text adds nothing.
            If _Beobachtung.IsDummyArt = True Then
                If Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_ArtDummy, ID_Kategorie).Trim() <> "" Then
                    _Beobachtung.Add_DummyArt(ID_Kategorie, Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_ArtDummy, _Beobachtung.ID_Kategorie))
                End If
            End If
        End If

        If Optionen.NewDataPreserveFields.IsPreserveNachweistyp Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, ID_Kategorie)) Then
                _Beobachtung.ID_Nachweistyp = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Nachweistyp, _Beobachtung.ID_Kategorie))
            End If
        End If

        If Optionen.NewDataPreserveFields.IsPreserveVerhalten Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, ID_Kategorie)) Then
                _Beobachtung.ID_Verhalten = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Verhalten, _Beobachtung.ID_Kategorie))
            End If
        End If

        If Optionen.NewDataPreserveFields.IsPreserveReproduktion Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, ID_Kategorie)) Then
                _Beobachtung.ID_Reproduktion = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Reproduktion, _Beobachtung.ID_Kategorie))
            End If
        End If

        Vorhanden = Optionen.ViewControlSettings.IsEinheit
        If Optionen.RequiredFields.Einheit = True Then Vorhanden = True

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveEinheit Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, ID_Kategorie)) Then
                    _Beobachtung.ID_Einheit = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Einheit, _Beobachtung.ID_Kategorie))
                End If
            End If
        End If
        ' Substrate, substrate condition, host tree and cover degree exist only for Pflanzen and
        ' Pilze; for any other category Vorhanden is forced to False, even when the view shows the
        ' field.
        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                Vorhanden = Optionen.ViewControlSettings.IsSubstrat
            Case Else
                Vorhanden = False
        End Select

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveSubstrat Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, ID_Kategorie)) Then
                    _Beobachtung.ID_Substrat = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substrat, _Beobachtung.ID_Kategorie))
                End If
            End If
        End If

        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                Vorhanden = Optionen.ViewControlSettings.IsSubstratzustand
            Case Else
                Vorhanden = False
        End Select

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveSubstratzustand Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, ID_Kategorie)) Then
                    _Beobachtung.ID_Substratzustand = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Substratzustand, _Beobachtung.ID_Kategorie))
                End If
            End If
        End If

        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                Vorhanden = Optionen.ViewControlSettings.IsTraegerbaum
            Case Else
                Vorhanden = False
        End Select

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveTraegerbaum Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, ID_Kategorie)) Then
                    _Beobachtung.ID_Traegerbaum = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Traegerbaum, _Beobachtung.ID_Kategorie))
                End If
            End If
        End If

        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                Vorhanden = Optionen.ViewControlSettings.IsDeckungsgrad
            Case Else
                Vorhanden = False
        End Select

        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveDeckungsgrad Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, ID_Kategorie)) Then
                    _Beobachtung.ID_Deckungsgrad = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad, _Beobachtung.ID_Kategorie))
                End If
            End If
        End If

        ' Vorhanden is reset first so the cover-degree result above cannot carry over; the roost
        ' type is restored only when Art holds a species ID above zero and IsFledermaus accepts
        ' it.
        Vorhanden = False
        If Art.ID_Art > 0 Then Vorhanden = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsFledermaus(Art.ID_Art, _App)
        If Vorhanden = True Then
            If Optionen.NewDataPreserveFields.IsPreserveQuartiertyp Then
                If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, ID_Kategorie)) Then
                    _Beobachtung.ID_Quartiertyp = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Quartiertyp, _Beobachtung.ID_Kategorie))
                End If
            End If
        End If

        ' Accuracy, minimum and maximum count are checked one by one, so for example a numeric
        ' AnzahlMin with empty AnzahlMax sets only the minimum and leaves the maximum as it was.
        If Optionen.NewDataPreserveFields.IsPreserveAnzahl Then
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GenauigkeitAnzahl, Nothing)) Then
                _Beobachtung.ID_GenauigkeitAnzahl = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GenauigkeitAnzahl, Nothing))
            End If
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMin, Nothing)) Then
                _Beobachtung.AnzahlMin = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMin, Nothing))
            End If
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMax, Nothing)) Then
                _Beobachtung.AnzahlMax = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.AnzahlMax, Nothing))
            End If
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBemerkung Then
            _Beobachtung.Bemerkung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Bemerkung, Nothing)
        End If

        If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
            GUID_Ort = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Ort, Nothing)
            Verifiziert = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.OrtVerifiziert, Nothing)
            ' An empty stored flag becomes "0" so that CBool yields False instead of failing on
            ' empty text.
            If Verifiziert = "" Then Verifiziert = "0"

            ' An empty place GUID clears the record's place link and marks it as not verified.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False Then
                _Beobachtung.Set_GUID_Ort(GUID_Ort, CBool(Verifiziert))
            Else
                _Beobachtung.Set_GUID_Ort("", False)
            End If

            ' Coordinates and height are restored only when there is no place GUID or the place is
            ' verified; for example a stored GUID with Verifiziert "0" keeps only the place link
            ' and skips both.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = True OrElse CBool(Verifiziert) = True Then
                Rechtswert = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Rechtswert, Nothing)
                Hochwert = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Hochwert, Nothing)
                EPSG = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.EPSG, Nothing)
                ' Both coordinates must be numeric; if either is not, no find point is set and the
                ' record keeps its previous one.
                If IsNumber(Rechtswert) AndAlso IsNumber(Hochwert) Then
                    ' A numeric stored EPSG text is cast to eToleranz for the find point and also
                    ' written to ID_Toleranz, with 4326 passed as the fixed argument; otherwise
                    ' the overload gets a null tolerance.
                    If IsNumber(EPSG) = True Then
                        _Beobachtung.SetNewFundpunkt(CDbl_DE(Rechtswert), CDbl_DE(Hochwert), 4326, CType(CInt(EPSG), eToleranz))
                        _Beobachtung.ID_Toleranz = CInt(EPSG)
                    Else
                        _Beobachtung.SetNewFundpunkt(CDbl_DE(Rechtswert), CDbl_DE(Hochwert), CType(Nothing, eToleranz?))
                    End If
                End If

                ' Hoehe starts as an empty string, so when the height field is hidden IsNumber
                ' fails and the record's height is cleared to Nothing rather than kept.
                If Optionen.ViewControlSettings.IsHoehe Then Hoehe = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Hoehe, Nothing)
                If IsNumber(Hoehe) Then
                    _Beobachtung.Hoehe = CInt(Hoehe)
                Else
                    _Beobachtung.Hoehe = Nothing
                End If
            End If

        End If

        If Optionen.NewDataPreserveFields.IsPreserveOrtsbezeichnung Then
            ' The check uses the record's GUID_Ort after the location block above; when Ortsdaten
            ' is not preserved, this is whatever place the record already had. A place name is
            ' only taken over for records without a place or with Flag_Basisort set.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) = True OrElse _Beobachtung.Flag_Basisort Then
                Ortsbezeichnung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Ortsbezeichnung, Nothing)
                _Beobachtung.Ortsbezeichnung = Ortsbezeichnung
            End If
        End If

        If Optionen.ViewControlSettings.IsRegion Then
            If Optionen.NewDataPreserveFields.IsPreserveRegion Then
                ' Region follows the same place rule as the place name but also requires the
                ' region field to be visible.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) = True OrElse _Beobachtung.Flag_Basisort Then
                    _Beobachtung.Region = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Region, Nothing)
                End If
            End If
        End If


        If Optionen.ViewControlSettings.IsBiotop Then
            If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
                ' Biotope uses the same visibility and place rule as the region; the stored text
                ' is assigned as is, even when empty.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) = True OrElse _Beobachtung.Flag_Basisort Then
                    Biotop = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Biotop, Nothing)
                    _Beobachtung.Biotop = Biotop
                End If
            End If
        End If

    End Sub
#End Region

End Class
End Namespace
