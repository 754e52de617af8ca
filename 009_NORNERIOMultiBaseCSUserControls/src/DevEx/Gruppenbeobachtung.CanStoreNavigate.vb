' Backs a group-observation entry control with five jobs: restoring preserved values into a new
' record, marking preserved fields with a border colour, moving between stored groups, checking
' the input before it is stored, and telling whether anything has been entered.
' _BeobachtungGroupBasis is the shared record. LoadPreserveDataFromRegistry writes into it.
' CanStore compares the controls against it, so it must be set before validation runs. The
' Optionen settings decide which preserved values are loaded and which fields are required.
' _NavigationInProgress and LoadInProgress keep Navigate from starting while another navigation or
' a load is running.
Imports System.Threading.Thread
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits ctlBase


#Region " Persistence - LoadPreserve..."

    ''' <summary>
    ''' Copies stored values from Optionen.NewDataPreserveFields into _BeobachtungGroupBasis, one
    ''' block per field, and only when that field's preserve flag is set. Some blocks also require
    ''' the field to be shown, or for Quelle and Herkunft to be required. Location-bound values
    ''' (coordinates, height, Ortsbezeichnung, Region, Biotop) are applied only for a record without
    ''' a place GUID or whose place carries the Basisort/Fundpunkt flag. Any field whose flag is off
    ''' keeps its current value in the record.
    ''' </summary>
    Private Sub LoadPreserveDataFromRegistry()

        Dim strDatumPreserve As String
        Dim strMonatPreserve As String
        Dim strGUID_Ort As String
        Dim strHatFundpunkt As String
        Dim strWGS84X As String
        Dim strWGS84Y As String
        Dim strID_Toleranz As String
        ' Starts empty so the IsNumber test on the height has a defined value when the height
        ' field is hidden.
        Dim strHoehe As String = ""

        If Optionen.NewDataPreserveFields.IsPreserveDatum Then
            strDatumPreserve = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Datum, clsEnums.eKategorie.Keine)
            strMonatPreserve = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Monat, clsEnums.eKategorie.Keine)
            ' The date and the month/year are exclusive. A valid date text sets Datum. The text
            ' "01.01.0001 00:00:00" counts as no date and falls back to the month text. Any other
            ' text clears Datum and uses the month text, or clears Monat and Jahr when there is
            ' none. In the "01.01.0001" case, an empty month text leaves Monat and Jahr as they
            ' were.
            If IsDate(strDatumPreserve) Then
                If strDatumPreserve = "01.01.0001 00:00:00" Then
                    _BeobachtungGroupBasis.Datum = Nothing
                    If strMonatPreserve <> "" Then _BeobachtungGroupBasis.SetMonatJahrFromText(strMonatPreserve)
                Else
                    _BeobachtungGroupBasis.Datum = CDate(strDatumPreserve)
                End If
            Else
                _BeobachtungGroupBasis.Datum = Nothing
                If strMonatPreserve <> "" Then
                    _BeobachtungGroupBasis.SetMonatJahrFromText(strMonatPreserve)
                Else
                    _BeobachtungGroupBasis.Monat = Nothing
                    _BeobachtungGroupBasis.Jahr = Nothing
                End If
            End If
            ' The accuracy code is applied only when the stored text is numeric; otherwise the
            ' record keeps its previous ID_GenauigkeitDatum.
            If IsNumber(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Genauigkeit_Datum, clsEnums.eKategorie.Keine)) Then _
                _BeobachtungGroupBasis.ID_GenauigkeitDatum = CInt(Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Genauigkeit_Datum, clsEnums.eKategorie.Keine))
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBeobachter Then _
            _BeobachtungGroupBasis.GUID_Beobachter = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Beobachter, clsEnums.eKategorie.Keine)

        ' Further observers are restored only while their field is shown in the group view.
        If Optionen.ViewControlSettingsGroup.IsWeitereBeobachter Then
            If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter Then _
                _BeobachtungGroupBasis.Zusatz_WeitereBeobachter = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Zusatz_WeitereBeobachter, clsEnums.eKategorie.Keine)
        End If

        ' Quelle is restored when the field is shown or when it is a required field, so a required
        ' but hidden field still gets its preserved value.
        If Optionen.ViewControlSettingsGroup.IsQuelle Or Optionen.RequiredFields.Quelle Then
            If Optionen.NewDataPreserveFields.IsPreserveQuelle Then _
                _BeobachtungGroupBasis.Quelle = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Quelle, clsEnums.eKategorie.Keine)
        End If

        If Optionen.ViewControlSettingsGroup.IsHerkunft Or Optionen.RequiredFields.Herkunft Then
            If Optionen.NewDataPreserveFields.IsPreserveHerkunft Then _
                _BeobachtungGroupBasis.GUID_Herkunft = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Herkunft, clsEnums.eKategorie.Keine)
        End If

        If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
            strGUID_Ort = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.GUID_Ort, clsEnums.eKategorie.Keine)
            strHatFundpunkt = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.IsBasisort, clsEnums.eKategorie.Keine)
            ' An empty flag becomes "0" so CBool can convert it; "0" yields False, meaning the
            ' place has no own Fundpunkt.
            If strHatFundpunkt = "" Then strHatFundpunkt = "0"
            ' An empty stored place GUID is applied as Set_GUID_Ort("", False), which clears any
            ' place the record held before.
            If Not GUID_Empty(strGUID_Ort) Then
                _BeobachtungGroupBasis.Set_GUID_Ort(strGUID_Ort, CBool(strHatFundpunkt))
            Else : _BeobachtungGroupBasis.Set_GUID_Ort("", False)
            End If

            ' Coordinates belong only to a free point: either there is no place, or the place is
            ' marked as having a Fundpunkt.
            If GUID_Empty(strGUID_Ort) OrElse CBool(strHatFundpunkt) Then
                strWGS84X = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.WGS84X, clsEnums.eKategorie.Keine)
                strWGS84Y = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.WGS84Y, clsEnums.eKategorie.Keine)
                strID_Toleranz = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.ID_Toleranz, clsEnums.eKategorie.Keine)
                ' Both coordinates must be numeric, otherwise no point is set. A numeric tolerance
                ' is passed as eToleranz and also stored in ID_Toleranz. Without one, Nothing is
                ' passed in its place.
                If IsNumber(strWGS84X) AndAlso IsNumber(strWGS84Y) Then
                    If IsNumber(strID_Toleranz) Then
                        _BeobachtungGroupBasis.SetNewFundpunkt(
                            CDbl_DE(strWGS84X), CDbl_DE(strWGS84Y),
                            4326, CType(CInt(strID_Toleranz), clsEnums.eToleranz))
                        _BeobachtungGroupBasis.ID_Toleranz = CInt(strID_Toleranz)
                    Else
                        _BeobachtungGroupBasis.SetNewFundpunkt(
                            CDbl_DE(strWGS84X), CDbl_DE(strWGS84Y), Nothing)
                    End If
                End If
                ' The height is read only when the height field is shown (ViewControlSettings, not
                ' the group settings). Otherwise strHoehe stays empty and Hoehe is set to Nothing.
                If Optionen.ViewControlSettings.IsHoehe Then strHoehe = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Hoehe, clsEnums.eKategorie.Keine)
                If IsNumber(strHoehe) Then
                    _BeobachtungGroupBasis.Hoehe = CInt(strHoehe)
                Else : _BeobachtungGroupBasis.Hoehe = Nothing
                End If
            End If
        End If

        If Optionen.NewDataPreserveFields.IsPreserveOrtsbezeichnung Then
            ' This reads the GUID_Ort and Flag_Basisort that the location block above may just
            ' have set, so it must stay after that block. When Ortsdaten are not preserved, it
            ' uses whatever place the record already held.
            If GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) OrElse _BeobachtungGroupBasis.Flag_Basisort Then
                _BeobachtungGroupBasis.Ortsbezeichnung = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Ortsbezeichnung, clsEnums.eKategorie.Keine)
            End If
        End If

        ' Region, like Biotop below, needs its view flag, its preserve flag and a free or Basisort
        ' location before the stored text is applied.
        If Optionen.ViewControlSettingsGroup.IsRegion Then
            If Optionen.NewDataPreserveFields.IsPreserveRegion Then
                If GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) OrElse _BeobachtungGroupBasis.Flag_Basisort Then
                    _BeobachtungGroupBasis.Region = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Region, clsEnums.eKategorie.Keine)
                End If
            End If
        End If

        If Optionen.ViewControlSettingsGroup.IsBiotop Then
            If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
                If GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) OrElse _BeobachtungGroupBasis.Flag_Basisort Then
                    _BeobachtungGroupBasis.Biotop = Optionen.NewDataPreserveFields.Data(clsNewDataPreserveFields.eDataField.Biotop, clsEnums.eKategorie.Keine)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the required-field markings, then gives each control whose value is preserved the
    ''' EingabePreserveFieldColor border, and resets the rest to Nothing. Nothing happens until _App
    ''' is set. The flag groups mirror those used when loading. Unlike loading, they ignore whether
    ''' the field is shown.
    ''' </summary>
    Public Sub RefreshBackColors()

        Dim BackColor As Color

        If _App Is Nothing Then Exit Sub

        BackColor = _App.System.EingabePreserveFieldColor
        Me.RefreshPflichtfelder()

        If Optionen.NewDataPreserveFields.IsPreserveDatum Then
            ' The date box gets its border through clsRahmenfarbe.Setzen, while the month and
            ' accuracy boxes use TextBorderColor directly.
            clsRahmenfarbe.Setzen(txtDatum, BackColor)
            txtMonat.TextBorderColor = BackColor
            txtGenauigkeitDatum.TextBorderColor = BackColor
        Else
            clsRahmenfarbe.Setzen(txtDatum, Nothing)
            txtMonat.TextBorderColor = Nothing
            txtGenauigkeitDatum.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBeobachter Then
            txtBeobachter.TextBorderColor = BackColor
        Else
            txtBeobachter.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter Then
            txtWeitereBeobachter.TextBorderColor = BackColor
        Else
            txtWeitereBeobachter.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveQuelle Then
            txtQuelle.TextBorderColor = BackColor
        Else
            txtQuelle.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveHerkunft Then
            txtHerkunft.TextBorderColor = BackColor
        Else
            txtHerkunft.TextBorderColor = Nothing
        End If

        ' The single Ortsdaten flag covers every location control, including MTB, LAEA, shape info
        ' and synonym number.
        If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
            txtX.TextBorderColor = BackColor
            txtY.TextBorderColor = BackColor
            txtMTB.TextBorderColor = BackColor
            txtLAEA.TextBorderColor = BackColor
            txtToleranz.TextBorderColor = BackColor
            txtHoehe.TextBorderColor = BackColor
            txtShapeInfo.TextBorderColor = BackColor
            txtSynonymeNummer.TextBorderColor = BackColor
        Else
            txtX.TextBorderColor = Nothing
            txtY.TextBorderColor = Nothing
            txtMTB.TextBorderColor = Nothing
            txtLAEA.TextBorderColor = Nothing
            txtToleranz.TextBorderColor = Nothing
            txtHoehe.TextBorderColor = Nothing
            txtShapeInfo.TextBorderColor = Nothing
            txtSynonymeNummer.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveOrtsbezeichnung Then
            txtOrtsbezeichnung.TextBorderColor = BackColor
        Else
            txtOrtsbezeichnung.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveRegion Then
            txtRegion.TextBorderColor = BackColor
        Else
            txtRegion.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
            txtBiotop.TextBorderColor = BackColor
        Else
            txtBiotop.TextBorderColor = Nothing
        End If

    End Sub

#End Region

#Region " Navigate "

    ''' <summary>
    ''' Loads the first, previous, next or last group by assigning GUID_Group from the Functions
    ''' lookup; IsExcludeAddIn is passed through to that lookup. Returns False without moving in
    ''' three cases: a navigation or load is already running, or CancelEventArgs is True after the
    ''' Navigating event. Otherwise it returns True, whether or not the group changed.
    ''' </summary>
    Public Function Navigate(ByVal Direction As clsEnums.eNavigation, ByVal IsExcludeAddIn As Boolean) As Boolean

        Dim CancelEventArgs As Boolean = False

        If Me.NavigationInProgress Then Return False
        If Me.LoadInProgress Then Return False

        RaiseEvent Navigating(CancelEventArgs)

        If CancelEventArgs Then Return False

        ' The flag is held only while GUID_Group is assigned, so any Navigate call made during
        ' that assignment returns False at the first check.
        _NavigationInProgress = True

        Select Case Direction
            Case clsEnums.eNavigation.Home : GUID_Group = Functions.GetGUID_Group_First(_App, IsExcludeAddIn)
            ' Back and Forward need a current group to step from; without a loaded record they
            ' fall back to the first group.
            Case clsEnums.eNavigation.Back : If _BeobachtungGroupBasis Is Nothing Then
                    GUID_Group = Functions.GetGUID_Group_First(_App, IsExcludeAddIn)
                Else : GUID_Group = Functions.GetGUID_Group_Prev(_App, _BeobachtungGroupBasis.GUID_Group, IsExcludeAddIn)
                End If
            Case clsEnums.eNavigation.Forward : If _BeobachtungGroupBasis Is Nothing Then
                    GUID_Group = Functions.GetGUID_Group_First(_App, IsExcludeAddIn)
                Else : GUID_Group = Functions.GetGUID_Group_Next(_App, _BeobachtungGroupBasis.GUID_Group,
                        IsExcludeAddIn)
                End If
            Case clsEnums.eNavigation.End : GUID_Group = Functions.GetGUID_Group_Last(_App, IsExcludeAddIn)
        End Select

        _NavigationInProgress = False

        ' Moves focus to the date field so entry can continue on the newly shown group.
        txtDatum.Focus()

        Return True

    End Function

#End Region

#Region " Function CanStore"

    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so Errors collects every German
    ''' message at once. A caller's list is appended to; a missing list is created locally. Returns
    ''' False if any check failed. Most required-field checks read _BeobachtungGroupBasis without
    ''' testing it for Nothing, so a record must be loaded before this is called.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean

        Dim intMonat As Integer
        Dim intJahr As Integer
        Dim strMonatJahr As String = txtMonat.Value.Trim()
        Dim pCanStore As Boolean = True
        Dim pBeobachter As String

        If Errors Is Nothing Then Errors = New List(Of String)

        ' Splits the trimmed month text into intMonat and intJahr; the checks below treat 0 as not
        ' given.
        GetMonatJahrFromText(strMonatJahr, intMonat, intJahr)

        If HatDatum Then

            ' A date later than now is rejected.
            If txtDatum.DateTime > Now Then
                Errors.Add("Das Erfassungsdatum darf nicht in der Zukunft liegen.")
                pCanStore = False
            End If

            ' A year before 1753 is rejected.
            If txtDatum.DateTime.Year < 1753 Then
                Errors.Add("Bitte geben Sie ein gültiges Datum an." & vbNewLine &
                    "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
                pCanStore = False
            End If
        End If

        ' An empty accuracy is read as 0, and codes outside these cases, including 0, are not
        ' checked. 297 allows neither a date nor a month. 294/296 need a year only. 293/295 need
        ' month and year without a date. 288–292 need a full date. Example: code 293 with the text
        ' "2020" gives intMonat 0 and fails; "05.2020" passes.
        Select Case CInt(NZ(txtGenauigkeitDatum.Value, 0))
            Case 297
                If HatDatum Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine " & _
                        "Angabe eines konkreten Datums zu.")
                    pCanStore = False
                ElseIf intMonat > 0 Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt " & _
                        "keine Monatsangaben zu.")
                    pCanStore = False
                End If
            Case 294,
                    296
                If HatDatum Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine " & _
                        "Angabe eines konkreten Datums zu.")
                    pCanStore = False
                ElseIf intMonat > 0 Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt " & _
                        "keine Monatsangabe zu.")
                    pCanStore = False
                ElseIf intJahr = 0 Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben kein Jahr angegeben. Die gewählte Genauigkeit des Datums erfordert " & _
                        "die Angabe eines Jahres.")
                    pCanStore = False
                End If
            Case 293,
                        295
                If HatDatum Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine " & _
                        "Angabe eines konkreten Datums zu.")
                    pCanStore = False
                ElseIf intMonat = 0 Or intJahr = 0 Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben keinen Monat oder kein Jahr angegeben. Die gewählte Genauigkeit " & _
                        "des Datums erfordert die Angabe eines Monats und eines Jahres.")
                    pCanStore = False
                End If
            Case 288,
                        289,
                        290,
                        291,
                        292
                If Not HatDatum Then
                    Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine &
                        "Hinweis: Sie haben kein Datum angegeben. Die gewählte Genauigkeit des Datums erfordert " & _
                        "die Angabe eines konkreten Datums.")
                    pCanStore = False
                End If
        End Select

        ' The required-field checks share one pattern: an empty control is an error only for a new
        ' record (blank GUID_Daten) or when the stored value differs. Example: an existing record
        ' stored without an observer can be saved again unchanged. The And/Or operators evaluate
        ' both sides, so the record properties are always read.
        If Optionen.RequiredFields.Beobachter Then
            pBeobachter = CType(txtBeobachter.Value, String).Trim()
            If GUID_Equal(pBeobachter, Guid.Empty.ToString()) And
                (_BeobachtungGroupBasis.GUID_Daten.Trim() = "" Or _
                _BeobachtungGroupBasis.GUID_Beobachter <> "") Then
                Errors.Add("Bitte geben Sie einen Beobachter an.")
                pCanStore = False
            End If
        End If

        If Optionen.RequiredFields.Datum Then
            If Not HatDatum Then
                ' For a stored record, a missing date is an error only if the record had a date,
                ' i.e. the user cleared it.
                If _BeobachtungGroupBasis.GUID_Daten.Trim() = "" Then
                    Errors.Add("Bitte geben Sie ein Datum an.")
                    pCanStore = False
                ElseIf _BeobachtungGroupBasis.Datum.HasValue Then
                    Errors.Add("Bitte geben Sie ein Datum an.")
                    pCanStore = False
                End If
            End If
        End If

        If Optionen.RequiredFields.Herkunft Then
            pBeobachter = CType(txtHerkunft.Value, String).Trim()
            If GUID_Equal(pBeobachter, Guid.Empty.ToString()) And
                (_BeobachtungGroupBasis.GUID_Daten.Trim() = "" Or
                _BeobachtungGroupBasis.GUID_Herkunft <> "") Then
                Errors.Add("Bitte geben Sie eine Herkunft an.")
                pCanStore = False
            End If
        End If

        If Optionen.RequiredFields.Jahr Then
            ' Checked for new records or when the year changed. Example: a stored Jahr of 0 and an
            ' empty text give intJahr 0, equal to the stored value, so no error.
            If _BeobachtungGroupBasis.GUID_Daten.Trim() = "" OrElse _BeobachtungGroupBasis.Jahr <> intJahr Then
                If intJahr = 0 Then
                    Errors.Add("Bitte geben Sie ein Jahr an.")
                    pCanStore = False
                End If
            End If
        End If

        If Optionen.RequiredFields.Koordinaten Then
            ' Coordinates are compared after rounding to 4 decimals. Example: 8.12341 and 8.12344
            ' both round to 8.1234 and count as unchanged.
            If Not _Fundpunkt.HasCoordinates And
                (_BeobachtungGroupBasis.GUID_Daten.Trim() = "" Or
                    Math.Round(_BeobachtungGroupBasis.xWGS84, 4) <> Math.Round(_Fundpunkt.X, 4) Or
                    Math.Round(_BeobachtungGroupBasis.yWGS84, 4) <> Math.Round(_Fundpunkt.Y, 4)) Then
                Errors.Add("Bitte geben Sie einen Fundpunkt an.")
                pCanStore = False
            End If
        End If

        If Optionen.RequiredFields.Ortsbezeichnung Then
            ' An empty place name is accepted on a stored record whose saved name is also empty.
            If txtOrtsbezeichnung.Value.Trim() = "" And
                (_BeobachtungGroupBasis.GUID_Daten.Trim() = "" Or
                    _BeobachtungGroupBasis.Ortsbezeichnung <> txtOrtsbezeichnung.Value.Trim()) Then
                Errors.Add("Bitte geben Sie eine Ortsbezeichnung an.")
                pCanStore = False
            End If
        End If

        If Optionen.RequiredFields.Quelle Then
            If CType(txtQuelle.Value, String).Trim() = "" And
                   (_BeobachtungGroupBasis.GUID_Daten.Trim() = "" Or
                    _BeobachtungGroupBasis.Quelle <> CType(txtQuelle.Value, String).Trim()) Then
                Errors.Add("Bitte geben Sie eine Quelle an.")
                pCanStore = False
            End If
        End If

        If Optionen.RequiredFields.Toleranz Then
            ' Both "" and "0" count as no tolerance. A non-numeric entry is compared as 0 against
            ' the stored ID_Toleranz.
            If (CType(txtToleranz.Value, String).Trim() = "" Or
                CType(txtToleranz.Value, String).Trim() = "0") And
                   (_BeobachtungGroupBasis.GUID_Daten.Trim() = "" Or
                    _BeobachtungGroupBasis.ID_Toleranz <> If(IsNumber(CType(txtToleranz.Value, String).Trim()), CInt(txtToleranz.Value), 0)) Then
                Errors.Add("Bitte geben Sie eine Toleranz an.")
                pCanStore = False
            End If
        End If

        CanStore = pCanStore
    End Function

#End Region


    ''' <summary>
    ''' Returns True as soon as any input field holds something. Empty or all-empty GUIDs count as
    ''' nothing. For the accuracy, only "0" counts as empty. For Herausgabe and Verwendung, both "0"
    ''' and "" count as empty.
    ''' </summary>
    Public Function HasData() As Boolean

        Dim pHasData As Boolean = False

        If Not pHasData And Me.HatDatum Then pHasData = True
        If Not pHasData And txtMonat.Value.Trim() <> "" Then pHasData = True
        If Not pHasData And Not GUID_Empty(CType(txtBeobachter.Value, String).Trim()) Then pHasData = True
        If Not pHasData And CType(txtQuelle.Value, String).Trim() <> "" Then pHasData = True
        If Not pHasData And Not GUID_Empty(CType(txtHerkunft.Value, String).Trim()) Then pHasData = True
        If Not pHasData And txtWeitereBeobachter.Value.Trim() <> "" Then pHasData = True
        If Not pHasData And CType(txtGenauigkeitDatum.Value, String).Trim() <> "0" Then
            pHasData = True
        End If
        If Not pHasData And CType(txtHerausgabe.Value, String).Trim() <> "0" And
            CType(txtHerausgabe.Value, String).Trim() <> "" Then pHasData = True
        If Not pHasData And CType(txtVerwendung.Value, String).Trim() <> "0" And
            CType(txtVerwendung.Value, String).Trim() <> "" Then pHasData = True
        If Not pHasData And txtOrtsbezeichnung.Value.Trim() <> "" Then pHasData = True
        If Not pHasData And CType(txtRegion.Value, String).Trim() <> "" Then pHasData = True
        If Not pHasData And txtHoehe.Value.Trim() <> "" Then pHasData = True
        If Not pHasData And CType(txtBiotop.Value, String).Trim() <> "" Then pHasData = True
        ' Uses the control's own GUID_Ort property, not the one on _BeobachtungGroupBasis.
        If Not pHasData And Not GUID_Empty(GUID_Ort) Then pHasData = True

        Return pHasData

    End Function

End Class
End Namespace
