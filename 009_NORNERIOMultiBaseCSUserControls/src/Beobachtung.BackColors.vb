' Recolours the input fields of the observation control from the current view options and moves
' the control between data records. RefreshBackColors reads the option flags and three colours
' once, then works in three passes: required fields get a fill colour, each listed field gets its
' focus-highlight settings, and fields whose values are kept for new records get a border colour.
' txtBemerkung is styled through its StateCommon properties instead, by SetBackColor for the fill
' and directly for the border. The navigation methods never load anything themselves; they only
' assign GUID_Daten, taken from the copy, the original or a lookup in Functions, and Navigate
' guards that step against overlapping loads and navigations.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl


#Region "Private Members"

#End Region


#Region "Private Methods"
    ''' <summary>
    ''' Gives the remarks box the active-field colour only while it has focus and the highlight
    ''' option is on, and white otherwise. Any other object passed in matches nothing, so no control
    ''' is changed. The option is read fresh on each call rather than taken from RefreshBackColors.
    ''' </summary>
    Private Sub SetBackColor(ByVal oControl As Object)

        Dim IsMarkActiveControl As Boolean = Optionen.ViewSettings.IsMarkActiveControl

        ' Is compares references, so only this exact txtBemerkung instance matches, not another
        ' control of the same type.
        If oControl Is txtBemerkung Then
            If txtBemerkung.Focused AndAlso IsMarkActiveControl Then
                txtBemerkung.StateCommon.Back.Color1 = _App.System.EingabeActiveFieldColor
            Else
                txtBemerkung.StateCommon.Back.Color1 = System.Drawing.Color.White
            End If
        End If

    End Sub
#End Region


#Region "Public Methods"
    ''' <summary>
    ''' True moves the caret into txtDatum; False gives focus to the user control itself rather than
    ''' to any of its fields.
    ''' </summary>
    Public Sub SetFocus(ByVal SetFocusToDatum As Boolean)

        If SetFocusToDatum Then
            txtDatum.Focus()
        Else
            Me.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The values are copied into the controls, and nothing here watches the options, so this must
    ''' run again whenever the view, required-field or preserve options or the system colours
    ''' change. Each branch writes both the marked and the unmarked state, so repeated calls give
    ''' the same result, and switching an option off restores a white fill or an empty border.
    ''' </summary>
    Public Sub RefreshBackColors()

        ' All settings are read once up front, so every pass below works from the same snapshot
        ' even if an option changes during the call.
        Dim IsMarkRequiredControls As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
        Dim IsMarkActiveControl As Boolean = Optionen.ViewSettings.IsMarkActiveControl
        Dim EingabeRequiredFieldColor As System.Drawing.Color = _App.System.EingabeRequiredFieldColor
        Dim EingabeActiveFieldColor As System.Drawing.Color = _App.System.EingabeActiveFieldColor
        Dim EingabePreserveFieldColor As System.Drawing.Color = _App.System.EingabePreserveFieldColor


        'Folgende Controls sind immer Pflichtfelder:
        If IsMarkRequiredControls Then
            ' txtArt depends only on the global marking switch and has no flag of its own in
            ' RequiredFields.
            txtArt.TextBackColor = EingabeRequiredFieldColor
        Else
            txtArt.TextBackColor = System.Drawing.Color.White
        End If


        'Die restlichen Pflichtfelder konfigurierbar:
        'WICHTIG: Jedes Pflichtfeld muss auch unter Optionen eingepflegt sein!!!

        If IsMarkRequiredControls And Optionen.RequiredFields.Anzahl Then
            ' And on two Booleans evaluates both sides and yields a logical result. A field is
            ' filled only when marking is on and its own RequiredFields flag is set. For example,
            ' marking on with Anzahl False gives white, and marking off with Anzahl True also
            ' gives white.
            Anzahl.TextBackColor = EingabeRequiredFieldColor
        Else
            Anzahl.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.GenauigkeitAnzahl Then
            txtGenauigkeitAnzahl.TextBackColor = EingabeRequiredFieldColor
        Else
            txtGenauigkeitAnzahl.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Beobachter Then
            txtBeobachter.TextBackColor = EingabeRequiredFieldColor
        Else
            txtBeobachter.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Bestimmer Then
            txtBestimmer.TextBackColor = EingabeRequiredFieldColor
        Else
            txtBestimmer.TextBackColor = System.Drawing.Color.White
        End If


        If IsMarkRequiredControls And Optionen.RequiredFields.Einheit Then
            txtEinheit.TextBackColor = EingabeRequiredFieldColor
        Else
            txtEinheit.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Herausgabe Then
            txtHerausgabe.TextBackColor = EingabeRequiredFieldColor
        Else
            txtHerausgabe.TextBackColor = System.Drawing.Color.White
        End If


        If IsMarkRequiredControls And Optionen.RequiredFields.Herkunft Then
            txtHerkunft.TextBackColor = EingabeRequiredFieldColor
        Else
            txtHerkunft.TextBackColor = System.Drawing.Color.White
        End If

        ' The year requirement is shown on txtMonat, so a required Jahr colours that box; no box
        ' named after the year is touched here.
        If IsMarkRequiredControls And Optionen.RequiredFields.Jahr Then
            txtMonat.TextBackColor = EingabeRequiredFieldColor
        Else
            txtMonat.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Verhalten Then
            txtVerhalten.TextBackColor = EingabeRequiredFieldColor
        Else
            txtVerhalten.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Nachweistyp Then
            txtNachweistyp.TextBackColor = EingabeRequiredFieldColor
        Else
            txtNachweistyp.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Ortsbezeichnung Then
            txtOrtsbezeichnung.TextBackColor = EingabeRequiredFieldColor
        Else
            txtOrtsbezeichnung.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Qualitaet Then
            txtQualitaet.TextBackColor = EingabeRequiredFieldColor
        Else
            txtQualitaet.TextBackColor = System.Drawing.Color.White
        End If

        If IsMarkRequiredControls And Optionen.RequiredFields.Quelle Then
            txtQuelle.TextBackColor = EingabeRequiredFieldColor
        Else
            txtQuelle.TextBackColor = System.Drawing.Color.White
        End If


        If IsMarkRequiredControls And Optionen.RequiredFields.Reproduktion Then
            txtReproduktion.TextBackColor = EingabeRequiredFieldColor
        Else
            txtReproduktion.TextBackColor = System.Drawing.Color.White
        End If


        If IsMarkRequiredControls And Optionen.RequiredFields.Toleranz Then
            txtToleranz.TextBackColor = EingabeRequiredFieldColor
        Else
            txtToleranz.TextBackColor = System.Drawing.Color.White
        End If


        If IsMarkRequiredControls And Optionen.RequiredFields.Verwendung Then
            txtVerwendung.TextBackColor = EingabeRequiredFieldColor
        Else
            txtVerwendung.TextBackColor = System.Drawing.Color.White
        End If


        If IsMarkRequiredControls And Optionen.RequiredFields.Datum Then
            txtDatum.TextBackColor = EingabeRequiredFieldColor
        Else
            txtDatum.TextBackColor = System.Drawing.Color.White
        End If


        ' A single Koordinaten flag covers both coordinate boxes, so X and Y are always filled or
        ' cleared together.
        If IsMarkRequiredControls And Optionen.RequiredFields.Koordinaten Then
            txtX.TextBackColor = EingabeRequiredFieldColor
            txtY.TextBackColor = EingabeRequiredFieldColor
        Else
            txtX.TextBackColor = System.Drawing.Color.White
            txtY.TextBackColor = System.Drawing.Color.White
        End If


        '============================================================================================================
        '- aktives Feld farbig unterlegen
        '------------------------------------------------------------------------------------------------------------
        txtDatum.IsShowActiveBackColor = IsMarkActiveControl
        ' IsShowActiveBackColor switches the focus highlight on or off and TextActiveBackColor
        ' sets its colour. Both are written for each field, so a change to either the option or
        ' the colour takes effect on the next refresh.
        txtDatum.TextActiveBackColor = EingabeActiveFieldColor

        ' Anzahl exposes its switch as IsShowActiveField rather than IsShowActiveBackColor, so a
        ' search for the usual property name misses it.
        Anzahl.IsShowActiveField = IsMarkActiveControl
        Anzahl.TextActiveBackColor = EingabeActiveFieldColor

        txtArt.IsShowActiveBackColor = IsMarkActiveControl
        txtArt.TextActiveBackColor = EingabeActiveFieldColor

        txtArtExtended.IsShowActiveBackColor = IsMarkActiveControl
        txtArtExtended.TextActiveBackColor = EingabeActiveFieldColor

        txtBeobachter.IsShowActiveBackColor = IsMarkActiveControl
        txtBeobachter.TextActiveBackColor = EingabeActiveFieldColor

        txtBestimmer.IsShowActiveBackColor = IsMarkActiveControl
        txtBestimmer.TextActiveBackColor = EingabeActiveFieldColor

        txtDatumsgenauigkeit.IsShowActiveBackColor = IsMarkActiveControl
        txtDatumsgenauigkeit.TextActiveBackColor = EingabeActiveFieldColor

        txtWeitereBeobachter.IsShowActiveBackColor = IsMarkActiveControl
        txtWeitereBeobachter.TextActiveBackColor = EingabeActiveFieldColor

        txtLiteratur.IsShowActiveBackColor = IsMarkActiveControl
        txtLiteratur.TextActiveBackColor = EingabeActiveFieldColor


        txtBiotop.IsShowActiveBackColor = IsMarkActiveControl
        txtBiotop.TextActiveBackColor = EingabeActiveFieldColor

        txtGenauigkeitAnzahl.IsShowActiveBackColor = IsMarkActiveControl
        txtGenauigkeitAnzahl.TextActiveBackColor = EingabeActiveFieldColor

        txtEinheit.IsShowActiveBackColor = IsMarkActiveControl
        txtEinheit.TextActiveBackColor = EingabeActiveFieldColor

        txtNachweissicherheit.IsShowActiveBackColor = IsMarkActiveControl
        txtNachweissicherheit.TextActiveBackColor = EingabeActiveFieldColor

        txtHerausgabe.IsShowActiveBackColor = IsMarkActiveControl
        txtHerausgabe.TextActiveBackColor = EingabeActiveFieldColor

        txtHerkunft.IsShowActiveBackColor = IsMarkActiveControl
        txtHerkunft.TextActiveBackColor = EingabeActiveFieldColor

        txtHoehe.IsShowActiveBackColor = IsMarkActiveControl
        txtHoehe.TextActiveBackColor = EingabeActiveFieldColor


        txtMonat.IsShowActiveBackColor = IsMarkActiveControl
        txtMonat.TextActiveBackColor = EingabeActiveFieldColor


        txtNachweistyp.IsShowActiveBackColor = IsMarkActiveControl
        txtNachweistyp.TextActiveBackColor = EingabeActiveFieldColor

        txtAlter.IsShowActiveBackColor = IsMarkActiveControl
        txtAlter.TextActiveBackColor = EingabeActiveFieldColor

        txtOrtsbezeichnung.IsShowActiveBackColor = IsMarkActiveControl
        txtOrtsbezeichnung.TextActiveBackColor = EingabeActiveFieldColor

        txtQualitaet.IsShowActiveBackColor = IsMarkActiveControl
        txtQualitaet.TextActiveBackColor = EingabeActiveFieldColor

        txtQuartier.IsShowActiveBackColor = IsMarkActiveControl
        txtQuartier.TextActiveBackColor = EingabeActiveFieldColor

        txtQuelle.IsShowActiveBackColor = IsMarkActiveControl
        txtQuelle.TextActiveBackColor = EingabeActiveFieldColor

        txtRegion.IsShowActiveBackColor = IsMarkActiveControl
        txtRegion.TextActiveBackColor = EingabeActiveFieldColor

        txtReproduktion.IsShowActiveBackColor = IsMarkActiveControl
        txtReproduktion.TextActiveBackColor = EingabeActiveFieldColor

        txtSubstrat.IsShowActiveBackColor = IsMarkActiveControl
        txtSubstrat.TextActiveBackColor = EingabeActiveFieldColor

        txtSubstratzustand.IsShowActiveBackColor = IsMarkActiveControl
        txtSubstratzustand.TextActiveBackColor = EingabeActiveFieldColor

        txtDeckungsgrad.IsShowActiveBackColor = IsMarkActiveControl
        txtDeckungsgrad.TextActiveBackColor = EingabeActiveFieldColor

        txtTraegerbaum.IsShowActiveBackColor = IsMarkActiveControl
        txtTraegerbaum.TextActiveBackColor = EingabeActiveFieldColor


        txtSammlung.IsShowActiveBackColor = IsMarkActiveControl
        txtSammlung.TextActiveBackColor = EingabeActiveFieldColor

        txtSyncronisation.IsShowActiveBackColor = IsMarkActiveControl
        txtSyncronisation.TextActiveBackColor = EingabeActiveFieldColor


        txtToleranz.IsShowActiveBackColor = IsMarkActiveControl
        txtToleranz.TextActiveBackColor = EingabeActiveFieldColor

        txtVerhalten.IsShowActiveBackColor = IsMarkActiveControl
        txtVerhalten.TextActiveBackColor = EingabeActiveFieldColor

        txtVerwendung.IsShowActiveBackColor = IsMarkActiveControl
        txtVerwendung.TextActiveBackColor = EingabeActiveFieldColor


        'Reihenfolge nach Tabulaturen!!!
        txtMonat.IsShowActiveBackColor = IsMarkActiveControl
        txtMonat.TextActiveBackColor = EingabeActiveFieldColor

        txtMTB.IsShowActiveBackColor = IsMarkActiveControl
        txtMTB.TextActiveBackColor = EingabeActiveFieldColor

        txtX.IsShowActiveBackColor = IsMarkActiveControl
        txtX.TextActiveBackColor = EingabeActiveFieldColor

        txtY.IsShowActiveBackColor = IsMarkActiveControl
        txtY.TextActiveBackColor = EingabeActiveFieldColor

        txtLAEA.IsShowActiveBackColor = IsMarkActiveControl
        txtLAEA.TextActiveBackColor = EingabeActiveFieldColor


        txtAnzahlMaennlich.IsShowActiveBackColor = IsMarkActiveControl
        txtAnzahlMaennlich.TextActiveBackColor = EingabeActiveFieldColor

        txtAnzahlWeiblich.IsShowActiveBackColor = IsMarkActiveControl
        txtAnzahlWeiblich.TextActiveBackColor = EingabeActiveFieldColor

        txtDetails.IsShowActiveBackColor = IsMarkActiveControl
        txtDetails.TextActiveBackColor = EingabeActiveFieldColor


        ' txtBemerkung has no TextBackColor or active-colour properties, so its fill is set here
        ' from its focus state at the moment of this call rather than by a switch the control
        ' applies itself.
        SetBackColor(txtBemerkung)


        '============================================================================================================
        '- PreserveFields farbig und innerhalb des Rahmens darstellen
        '------------------------------------------------------------------------------------------------------------

        If Optionen.NewDataPreserveFields.IsPreserveDatum Then

            ' One date preserve option borders three boxes together: date, month and date
            ' accuracy.
            txtDatum.TextBorderColor = EingabePreserveFieldColor
            txtMonat.TextBorderColor = EingabePreserveFieldColor
            txtDatumsgenauigkeit.TextBorderColor = EingabePreserveFieldColor

        Else

            ' Assigning Nothing to a Color structure gives Color.Empty, which removes the preserve
            ' border rather than painting it white.
            txtDatum.TextBorderColor = Nothing
            txtMonat.TextBorderColor = Nothing
            txtDatumsgenauigkeit.TextBorderColor = Nothing

        End If


        If Optionen.NewDataPreserveFields.IsPreserveBeobachter Then
            txtBeobachter.TextBorderColor = EingabePreserveFieldColor
        Else
            txtBeobachter.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveBestimmer Then
            txtBestimmer.TextBorderColor = EingabePreserveFieldColor
        Else
            txtBestimmer.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter Then
            txtWeitereBeobachter.TextBorderColor = EingabePreserveFieldColor
        Else
            txtWeitereBeobachter.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveSammlung Then
            txtSammlung.TextBorderColor = EingabePreserveFieldColor
        Else
            txtSammlung.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveQuelle Then
            txtQuelle.TextBorderColor = EingabePreserveFieldColor
        Else
            txtQuelle.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveHerkunft Then
            txtHerkunft.TextBorderColor = EingabePreserveFieldColor
        Else
            txtHerkunft.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveArt Then
            ' The species preserve option borders both species boxes, the plain one and the
            ' extended one.
            txtArt.TextBorderColor = EingabePreserveFieldColor
            txtArtExtended.TextBorderColor = EingabePreserveFieldColor
        Else
            txtArt.TextBorderColor = Nothing
            txtArtExtended.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveNachweistyp Then
            txtNachweistyp.TextBorderColor = EingabePreserveFieldColor
        Else
            txtNachweistyp.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveVerhalten Then
            txtVerhalten.TextBorderColor = EingabePreserveFieldColor
        Else
            txtVerhalten.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveReproduktion Then
            txtReproduktion.TextBorderColor = EingabePreserveFieldColor
        Else
            txtReproduktion.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveEinheit Then
            txtEinheit.TextBorderColor = EingabePreserveFieldColor
        Else
            txtEinheit.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveSubstrat Then
            txtSubstrat.TextBorderColor = EingabePreserveFieldColor
        Else
            txtSubstrat.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveSubstratzustand Then
            txtSubstratzustand.TextBorderColor = EingabePreserveFieldColor
        Else
            txtSubstratzustand.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveTraegerbaum Then
            txtTraegerbaum.TextBorderColor = EingabePreserveFieldColor
        Else
            txtTraegerbaum.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveDeckungsgrad Then
            txtDeckungsgrad.TextBorderColor = EingabePreserveFieldColor
        Else
            txtDeckungsgrad.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveQuartiertyp Then
            txtQuartier.TextBorderColor = EingabePreserveFieldColor
        Else
            txtQuartier.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveAnzahl Then
            ' The count preserve option covers both the count box and its accuracy box.
            txtGenauigkeitAnzahl.TextBorderColor = EingabePreserveFieldColor
            Anzahl.TextBorderColor = EingabePreserveFieldColor
        Else
            txtGenauigkeitAnzahl.TextBorderColor = Nothing
            Anzahl.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBemerkung Then
            ' The remarks border goes through StateCommon, the same way as its fill in
            ' SetBackColor, because this box has no TextBorderColor.
            txtBemerkung.StateCommon.Border.Color1 = EingabePreserveFieldColor
        Else
            txtBemerkung.StateCommon.Border.Color1 = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
            ' The Ortsdaten option spans eight location boxes at once, including txtShapeInfo and
            ' txtSynonymeNummer, which get no required or active colour anywhere in this method.
            txtX.TextBorderColor = EingabePreserveFieldColor
            txtY.TextBorderColor = EingabePreserveFieldColor
            txtMTB.TextBorderColor = EingabePreserveFieldColor
            txtLAEA.TextBorderColor = EingabePreserveFieldColor
            txtToleranz.TextBorderColor = EingabePreserveFieldColor
            txtHoehe.TextBorderColor = EingabePreserveFieldColor
            txtShapeInfo.TextBorderColor = EingabePreserveFieldColor
            txtSynonymeNummer.TextBorderColor = EingabePreserveFieldColor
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
            txtOrtsbezeichnung.TextBorderColor = EingabePreserveFieldColor
        Else
            txtOrtsbezeichnung.TextBorderColor = Nothing
        End If


        If Optionen.NewDataPreserveFields.IsPreserveRegion Then
            txtRegion.TextBorderColor = EingabePreserveFieldColor
        Else
            txtRegion.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
            txtBiotop.TextBorderColor = EingabePreserveFieldColor
        Else
            txtBiotop.TextBorderColor = Nothing
        End If


    End Sub

    ''' <summary>
    ''' Switches the control to the copy record when one exists. A blank or whitespace-only
    ''' GUID_Copy leaves GUID_Daten, and so the shown record, untouched.
    ''' </summary>
    Public Sub NavigateToCopy()

        'Wenn bereits eine Kopie vorhanden ist, dann Daten im UserControl laden:
        If Not GUID_Copy.Trim = "" Then
            GUID_Daten = GUID_Copy
        End If

    End Sub

    ''' <summary>
    ''' Same rule for the original: only a non-blank GUID_Original replaces GUID_Daten, and Trim
    ''' means a value of spaces counts as blank.
    ''' </summary>
    Public Sub NavigateToOriginal()

        If Not GUID_Original.Trim = "" Then
            GUID_Daten = GUID_Original
        End If

    End Sub

    ''' <summary>
    ''' Moves to the first, previous, next or last record by asking Functions for the matching GUID
    ''' and assigning it to GUID_Daten. IsExcludeAddIn is passed unchanged to each lookup. It
    ''' returns with no effect while a navigation or a load is already running, or when Cancel is
    ''' True after the Navigating event.
    ''' </summary>
    Public Sub Navigate(ByVal Direction As clsEnums.eNavigation,
                        ByVal IsExcludeAddIn As Boolean)

        Dim Cancel As Boolean = False

        ' Both guards run before the event, so subscribers are not told about a move that would be
        ' dropped anyway.
        If NavigationInProgress Then
            Exit Sub
        End If

        If LoadInProgress Then
            Exit Sub
        End If

        ' Cancel starts False. The move goes ahead unless it holds True once the event returns.
        RaiseEvent Navigating(Cancel)

        If Cancel Then
            Exit Sub
        End If

        ' The flag is raised only after the guards and the event have passed, and it stays set for
        ' the whole lookup and the assignment to GUID_Daten in the Select below.
        _NavigationInProgress = True

        Select Case Direction
            Case clsEnums.eNavigation.FirstItem
                GUID_Daten = Functions.GetGUID_Daten_First(_App, "", IsExcludeAddIn)
            Case clsEnums.eNavigation.PrevItem
                ' With no observation loaded there is no ID_Daten to step from, so Prev falls back
                ' to the first record; the Next branch does the same.
                If _Beobachtung Is Nothing Then
                    GUID_Daten = Functions.GetGUID_Daten_First(_App, "", IsExcludeAddIn)
                Else
                    GUID_Daten = Functions.GetGUID_Daten_Prev(_App, _Beobachtung.ID_Daten, "", IsExcludeAddIn)
                End If
            Case clsEnums.eNavigation.NextItem
                If _Beobachtung Is Nothing Then
                    GUID_Daten = Functions.GetGUID_Daten_First(_App, "", IsExcludeAddIn)
                Else
                    GUID_Daten = Functions.GetGUID_Daten_Next(_App, _Beobachtung.ID_Daten, "", IsExcludeAddIn)
                End If
            Case clsEnums.eNavigation.LastItem
                ' A Direction outside these four cases assigns nothing, but the flag is still
                ' cleared and focus still moves.
                GUID_Daten = Functions.GetGUID_Daten_Last(_App, "", IsExcludeAddIn)
        End Select

        _NavigationInProgress = False

        ' Focus returns to txtDatum after each navigation that was neither blocked by a guard nor
        ' cancelled by a handler.
        txtDatum.Focus()

    End Sub


#End Region

End Class
