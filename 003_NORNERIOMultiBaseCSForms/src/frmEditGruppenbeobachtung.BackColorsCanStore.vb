' Applies colour cues to the observation form's input controls, checks the entered values before
' saving, and copies them into _Beobachtung. RefreshBackColors reads the display switches in
' Optionen.ViewSettings and the three colours in _App.System. It then sets required-field
' backgrounds, the active-field highlight and "preserve" borders. CanStore and
' WriteDataToBeobachtung both read the same controls and mostly act only on fields whose panel is
' visible. CanStore collects German messages into a list and returns whether every check passed.
' WriteDataToBeobachtung copies the control values into _Beobachtung and returns False only when
' there is no observation object.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports FilterTextBox = NORNERIO.Standard.Controls.FilterTextBox
Imports Eingabe = NORNERIO.Standard.Controls.Eingabe

Partial Public Class frmEditGruppenbeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Declarations"

#End Region

#Region "Private functions"
    ''' <summary>
    ''' Reads the option flags and colours fresh on every call, so calling it again applies changed
    ''' options. It works in three passes: required backgrounds, then active-field highlight, then
    ''' preserve borders.
    ''' </summary>
    Private Sub RefreshBackColors()
        Dim IsMarkRequired As Boolean
        Dim IsMarkActive As Boolean
        Dim BackColorRequiredField As Color
        Dim BackColorActiveField As Color
        Dim BackColorPreseveField As Color

        IsMarkRequired = Optionen.ViewSettings.IsMarkRequiredControls
        IsMarkActive = Optionen.ViewSettings.IsMarkActiveControl
        BackColorRequiredField = _App.System.EingabeRequiredFieldColor
        BackColorActiveField = _App.System.EingabeActiveFieldColor
        BackColorPreseveField = _App.System.EingabePreserveFieldColor

        ' Art is coloured as required whenever marking is on, with no RequiredFields switch, which
        ' matches CanStore always demanding a species.
        If IsMarkRequired Then
            txtArt.TextBackColor = BackColorRequiredField
        Else
            txtArt.TextBackColor = System.Drawing.Color.White
        End If
        ' A field gets the required colour only when marking is on and its RequiredFields option
        ' is set. Otherwise it is reset to white, so turning off either flag removes the cue.
        If IsMarkRequired And Optionen.RequiredFields.Anzahl Then
            Anzahl.TextBackColor = BackColorRequiredField
        Else
            Anzahl.TextBackColor = System.Drawing.Color.White
        End If
        If IsMarkRequired And Optionen.RequiredFields.GenauigkeitAnzahl Then
            txtAnzahlGenauigkeit.TextBackColor = BackColorRequiredField
        Else
            txtAnzahlGenauigkeit.TextBackColor = System.Drawing.Color.White
        End If
        ' Sammlung has no required option here and is always white; CanStore does not check it
        ' either.
        txtSammlung.TextBackColor = System.Drawing.Color.White
        If IsMarkRequired And Optionen.RequiredFields.Bestimmer Then
            txtBestimmer.TextBackColor = BackColorRequiredField
        Else
            txtBestimmer.TextBackColor = System.Drawing.Color.White
        End If
        If IsMarkRequired And Optionen.RequiredFields.Einheit Then
            txtEinheit.TextBackColor = BackColorRequiredField
        Else
            txtEinheit.TextBackColor = System.Drawing.Color.White
        End If
        If IsMarkRequired And Optionen.RequiredFields.Verhalten Then
            txtVerhalten.TextBackColor = BackColorRequiredField
        Else
            txtVerhalten.TextBackColor = System.Drawing.Color.White
        End If
        If IsMarkRequired And Optionen.RequiredFields.Nachweistyp Then
            txtNachweistyp.TextBackColor = BackColorRequiredField
        Else
            txtNachweistyp.TextBackColor = System.Drawing.Color.White
        End If
        If IsMarkRequired And Optionen.RequiredFields.Qualitaet Then
            txtQualitaet.TextBackColor = BackColorRequiredField
        Else
            txtQualitaet.TextBackColor = System.Drawing.Color.White
        End If
        If IsMarkRequired And Optionen.RequiredFields.Reproduktion Then
            txtReproduktion.TextBackColor = BackColorRequiredField
        Else
            txtReproduktion.TextBackColor = System.Drawing.Color.White
        End If
        ' Every listed control gets the same active-field switch and colour. The Anzahl control
        ' exposes its switch as IsShowActiveField instead of IsShowActiveBackColor.
        Anzahl.IsShowActiveField = IsMarkActive
        Anzahl.TextActiveBackColor = BackColorActiveField
        txtArt.IsShowActiveBackColor = IsMarkActive
        txtArt.TextActiveBackColor = BackColorActiveField
        txtArtExtended.IsShowActiveBackColor = IsMarkActive
        txtArtExtended.TextActiveBackColor = BackColorActiveField
        txtBestimmer.IsShowActiveBackColor = IsMarkActive
        txtBestimmer.TextActiveBackColor = BackColorActiveField
        txtSammlung.IsShowActiveBackColor = IsMarkActive
        txtSammlung.TextActiveBackColor = BackColorActiveField
        txtAnzahlGenauigkeit.IsShowActiveBackColor = IsMarkActive
        txtAnzahlGenauigkeit.TextActiveBackColor = BackColorActiveField
        txtEinheit.IsShowActiveBackColor = IsMarkActive
        txtEinheit.TextActiveBackColor = BackColorActiveField
        ' Nachweissicherheit, Quartier and the later controls only get the active highlight here.
        ' No required colouring is applied to them in the pass above.
        txtNachweissicherheit.IsShowActiveBackColor = IsMarkActive
        txtNachweissicherheit.TextActiveBackColor = BackColorActiveField
        txtNachweistyp.IsShowActiveBackColor = IsMarkActive
        txtNachweistyp.TextActiveBackColor = BackColorActiveField
        txtQualitaet.IsShowActiveBackColor = IsMarkActive
        txtQualitaet.TextActiveBackColor = BackColorActiveField
        txtQuartier.IsShowActiveBackColor = IsMarkActive
        txtQuartier.TextActiveBackColor = BackColorActiveField
        txtReproduktion.IsShowActiveBackColor = IsMarkActive
        txtReproduktion.TextActiveBackColor = BackColorActiveField
        txtVerhalten.IsShowActiveBackColor = IsMarkActive
        txtVerhalten.TextActiveBackColor = BackColorActiveField

        txtAnzahlMaennlich.IsShowActiveBackColor = IsMarkActive
        txtAnzahlMaennlich.TextActiveBackColor = BackColorActiveField
        txtAnzahlWeiblich.IsShowActiveBackColor = IsMarkActive
        txtAnzahlWeiblich.TextActiveBackColor = BackColorActiveField
        txtDetails.IsShowActiveBackColor = IsMarkActive
        txtDetails.TextActiveBackColor = BackColorActiveField

        txtAlter.IsShowActiveBackColor = IsMarkActive
        txtAlter.TextActiveBackColor = BackColorActiveField
        txtSubstrat.IsShowActiveBackColor = IsMarkActive
        txtSubstrat.TextActiveBackColor = BackColorActiveField
        txtSubstratzustand.IsShowActiveBackColor = IsMarkActive
        txtSubstratzustand.TextActiveBackColor = BackColorActiveField
        txtTraegerbaum.IsShowActiveBackColor = IsMarkActive
        txtTraegerbaum.TextActiveBackColor = BackColorActiveField
        txtDeckungsgrad.IsShowActiveBackColor = IsMarkActive
        txtDeckungsgrad.TextActiveBackColor = BackColorActiveField
        ' Bemerkung is handled through SetBackColor rather than the TextActiveBackColor properties
        ' used above.
        SetBackColor(txtBemerkung)

        'Preserve Backcolors
        If Optionen.NewDataPreserveFields.IsPreserveBestimmer Then
            ' The preserve colour goes on the border, not the background, so it can show alongside
            ' the required and active colours. Assigning Nothing to a Color gives Color.Empty,
            ' which clears the border colour.
            txtBestimmer.TextBorderColor = BackColorPreseveField
        Else
            txtBestimmer.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveSammlung Then
            txtSammlung.TextBorderColor = BackColorPreseveField
        Else
            txtSammlung.TextBorderColor = Nothing
        End If
        ' One preserve option can cover several controls: Art marks both the species box and its
        ' extended box.
        If Optionen.NewDataPreserveFields.IsPreserveArt Then
            txtArt.TextBorderColor = BackColorPreseveField
            txtArtExtended.TextBorderColor = BackColorPreseveField
        Else
            txtArt.TextBorderColor = Nothing
            txtArtExtended.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveNachweistyp Then
            txtNachweistyp.TextBorderColor = BackColorPreseveField
        Else
            txtNachweistyp.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveVerhalten Then
            txtVerhalten.TextBorderColor = BackColorPreseveField
        Else
            txtVerhalten.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveReproduktion Then
            txtReproduktion.TextBorderColor = BackColorPreseveField
        Else
            txtReproduktion.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveEinheit Then
            txtEinheit.TextBorderColor = BackColorPreseveField
        Else
            txtEinheit.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveSubstrat Then
            txtSubstrat.TextBorderColor = BackColorPreseveField
        Else
            txtSubstrat.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveSubstratzustand Then
            txtSubstratzustand.TextBorderColor = BackColorPreseveField
        Else
            txtSubstratzustand.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveTraegerbaum Then
            txtTraegerbaum.TextBorderColor = BackColorPreseveField
        Else
            txtTraegerbaum.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveDeckungsgrad Then
            txtDeckungsgrad.TextBorderColor = BackColorPreseveField
        Else
            txtDeckungsgrad.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveQuartiertyp Then
            txtQuartier.TextBorderColor = BackColorPreseveField
        Else
            txtQuartier.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveAnzahl Then
            ' The Anzahl preserve option marks both the count control and its accuracy box.
            txtAnzahlGenauigkeit.TextBorderColor = BackColorPreseveField
            Anzahl.TextBorderColor = BackColorPreseveField
        Else
            txtAnzahlGenauigkeit.TextBorderColor = Nothing
            Anzahl.TextBorderColor = Nothing
        End If
        If Optionen.NewDataPreserveFields.IsPreserveBemerkung Then
            ' Bemerkung sets its border through the Krypton palette (StateCommon.Border.Color1)
            ' instead of a TextBorderColor property.
            txtBemerkung.StateCommon.Border.Color1 = BackColorPreseveField
        Else
            txtBemerkung.StateCommon.Border.Color1 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Starts at True, and each failed check adds a message and sets False. No check returns early,
    ''' so the caller gets every problem at once. Errors is ByRef: when the caller passes Nothing, a
    ''' new list is created and handed back. The three Exclude flags let a caller skip the required
    ''' check for Anzahl, GenauigkeitAnzahl or Einheit; the other required fields cannot be skipped.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing,
        Optional Exclude_RequiredFields_Anzahl As Boolean = False,
        Optional Exclude_RequiredFields_GenauigkeitAnzahl As Boolean = False,
        Optional Exclude_RequiredFields_Einheit As Boolean = False) As Boolean
        CanStore = True
        If Errors Is Nothing Then Errors = New List(Of String)
        ' A species is always required. A non-numeric value such as "" and the value "0" both give
        ' the same message.
        If Not clsGlobalFunctions.IsNumber(txtArt.Value) Then
            Errors.Add("Bitte geben Sie einen Artnamen an.")
            CanStore = False
        Else
            If CType(txtArt.Value, Integer) = 0 Then
                Errors.Add("Bitte geben Sie einen Artnamen an.")
                CanStore = False
            End If
        End If
        ' FieldControl starts at -1 so that an empty or non-numeric accuracy falls into Case Else
        ' and is treated as a single count.
        If PanelAnzahl.Visible Then
            Dim FieldControl As clsEnums.eGenauigkeit_Anzahl = -1
            If clsGlobalFunctions.IsNumber(txtAnzahlGenauigkeit.Value) Then
                FieldControl = CType(txtAnzahlGenauigkeit.Value, clsEnums.eGenauigkeit_Anzahl)
            End If
            Select Case FieldControl
                ' A range needs both bounds and Min <= Max. For example, Min 5 and Max 3 is
                ' rejected. Both range errors block saving only for a new observation; an existing
                ' record is accepted as it is.
                Case clsEnums.eGenauigkeit_Anzahl.Bereich
                    If Not Anzahl.AnzahlMin.HasValue OrElse Not Anzahl.AnzahlMax.HasValue Then
                        If Beobachtung_IsNew Then
                            Errors.Add("Bitte geben Sie eine minimale und eine maximale Anzahl an.")
                            CanStore = False
                        End If
                    Else
                        If Anzahl.AnzahlMin.Value > Anzahl.AnzahlMax.Value Then
                            If Beobachtung_IsNew Then
                                Errors.Add("Bitte geben Sie für die minimale Anzahl einen kleineren Wert als für die maximale Anzahl an.")
                                CanStore = False
                            End If
                        End If
                    End If
                Case Else
                    ' A count of exactly 0 is refused for a new observation unless the species is
                    ' a negative finding or "not mapped". An empty count passes here and is left
                    ' to the required check below.
                    If Anzahl.AnzahlMin.HasValue Then
                        If Not _App.NetObjects.Functions.IsNegativNachweis(txtArt.Value) And Not _App.NetObjects.Functions.IsNichtKartiert(txtArt.Value) Then
                            If Anzahl.AnzahlMin.Value = 0 Then
                                If Beobachtung_IsNew Then
                                    Errors.Add("Bitte geben Sie eine Anzahl > 0 an." & vbNewLine & "Hinweis: Für nicht nachgewiesene Arten erfassen Sie bitte einen Negativnachweis.")
                                    CanStore = False
                                End If
                            End If
                        End If
                    End If

            End Select
        End If
        ' The IsNumber test on the species comes last in an AndAlso chain, so the CInt calls
        ' inside run only on a numeric species. Negative findings and "not mapped" species need no
        ' count.
        If PanelAnzahl.Visible AndAlso Optionen.RequiredFields.Anzahl AndAlso Not Exclude_RequiredFields_Anzahl AndAlso clsGlobalFunctions.IsNumber(txtArt.Value) Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) AndAlso Not _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) Then
                'If Nicht Negativnachweis und nicht Nichtkartiert
                If Not Anzahl.AnzahlMin.HasValue Then
                    Errors.Add("Bitte geben Sie eine Anzahl an.")
                    CanStore = False
                End If
            End If
        End If

        ' An empty Bestimmer is compared against the all-zero Guid string. It is an error only for
        ' a new record (blank GUID_Daten) or when the stored record already had a Bestimmer. An
        ' existing record saved without one can therefore be stored again unchanged.
        If PanelBestimmer.Visible And Optionen.RequiredFields.Bestimmer Then
            Dim Value As String = txtBestimmer.Value.Trim
            Dim Empty As Guid = Guid.Empty
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Value, Empty.ToString) And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.GUID_Bestimmer <> "") Then
                Errors.Add("Bitte geben Sie einen Bestimmer an.")
                CanStore = False
            End If
        End If
        ' Same rule for each lookup field below. There is an error only when the species is not
        ' exempt, the box is "" or "0", and the record is new or the value differs from the stored
        ' ID. Example: an existing record with ID_GenauigkeitAnzahl 0 and an empty box gives
        ' Val("") = 0, equal to the stored value, so no error.
        If PanelAnzahlGenauigkeit.Visible And Optionen.RequiredFields.GenauigkeitAnzahl And Not Exclude_RequiredFields_GenauigkeitAnzahl Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) And Not _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) And
                    (txtAnzahlGenauigkeit.Value.Trim = "" Or txtAnzahlGenauigkeit.Value.Trim = "0") And
                (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_GenauigkeitAnzahl <> CInt(Val(txtAnzahlGenauigkeit.Value))) Then
                Errors.Add("Bitte geben Sie eine Genauigkeit für das Feld Anzahl an.")
                CanStore = False
            End If
        End If
        ' Einheit follows the same rule and can be skipped with Exclude_RequiredFields_Einheit.
        If PanelEinheit.Visible And Optionen.RequiredFields.Einheit And Not Exclude_RequiredFields_Einheit Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) And Not _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) And
                    (txtEinheit.Value.Trim = "" Or txtEinheit.Value.Trim = "0") And
                (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Einheit <> CInt(Val(txtEinheit.Value))) Then
                Errors.Add("Bitte geben Sie eine Einheit an.")
                CanStore = False
            End If
        End If
        ' Nachweistyp uses the same rule but has no exclude parameter. It applies whenever its
        ' panel is visible and the option is on.
        If PanelNachweistyp.Visible And Optionen.RequiredFields.Nachweistyp Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) And Not _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) And
                    (txtNachweistyp.Value.Trim = "" Or txtNachweistyp.Value.Trim = "0") And
                (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Nachweistyp <> CInt(Val(txtNachweistyp.Value))) Then
                Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                CanStore = False
            End If
        End If

        ' Verhalten: same rule, with no exclude parameter.
        If PanelVerhalten.Visible And Optionen.RequiredFields.Verhalten Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) And Not _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) And
                    (txtVerhalten.Value.Trim = "" Or txtVerhalten.Value.Trim = "0") And
                (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Verhalten <> CInt(Val(txtVerhalten.Value))) Then
                Errors.Add("Bitte geben Sie ein Verhalten an.")
                CanStore = False
            End If
        End If
        ' Qualitaet: same rule, with no exclude parameter.
        If PanelQualitaet.Visible And Optionen.RequiredFields.Qualitaet Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) And Not _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) And
                    (txtQualitaet.Value.Trim = "" Or txtQualitaet.Value.Trim = "0") And
                (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Qualitaet <> CInt(Val(txtQualitaet.Value))) Then
                Errors.Add("Bitte geben Sie eine Qualität an.")
                CanStore = False
            End If
        End If

        ' Reproduktion: same rule, with no exclude parameter.
        If PanelReproduktion.Visible And Optionen.RequiredFields.Reproduktion Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) And Not _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) And
                    (txtReproduktion.Value.Trim = "" Or txtReproduktion.Value.Trim = "0") And
                (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Reproduktion <> CInt(Val(txtReproduktion.Value))) Then
                Errors.Add("Bitte geben Sie eine Reproduktion an.")
                CanStore = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies control values into _Beobachtung without validating; CanStore is separate. Most
    ''' numeric fields are overwritten only when their panel is visible and the box holds a number,
    ''' so an empty box keeps the previous ID. The flowering and male/female counts are the
    ''' exception and are cleared to Nothing.
    ''' </summary>
    Private Function WriteDataToBeobachtung() As Boolean
        If _Beobachtung Is Nothing Then Return False
        With _Beobachtung
            ' Bestimmer and Sammlung are copied as entered, with no panel or format check.
            .GUID_Bestimmer = txtBestimmer.Value
            .GUID_Sammlung = txtSammlung.Value
            ' ID_Art is assigned first, so the IsDummyArt, IsNegativnachweis and IsNichtKartiert
            ' tests below run on the object with the new species already set.
            If clsGlobalFunctions.IsNumber(txtArt.Value) Then .ID_Art = CType(txtArt.Value, Integer)
            ' txtArtExtended has several roles. It holds free text for a dummy species and a
            ' species ID for a negative finding or "not mapped". In the ID cases, CType to Integer
            ' needs a numeric value.
            If .IsDummyArt Then
                .Add_DummyArt(.ID_Kategorie, txtArtExtended.Value)
            Else
                .Reset_Detail_DummyArt()
            End If
            If .IsNegativnachweis Then
                .Set_Negativnachweis(.ID_Kategorie, CType(txtArtExtended.Value, Integer))
            Else
                ' Resetting to 0 when the species is no longer a negative finding keeps a stale
                ' linked species from staying on the record.
                .ID_Art_Negativnachweis = 0
            End If

            If .IsNichtKartiert Then
                .Set_NichtKartiert(.ID_Kategorie, CType(txtArtExtended.Value, Integer))
            Else
                ' Same clean-up for the "not mapped" link.
                .ID_Art_NichtKartiert = 0
            End If
            If PanelNachweistyp.Visible Then
                If clsGlobalFunctions.IsNumber(txtNachweistyp.Value) Then
                    .ID_Nachweistyp = CType(txtNachweistyp.Value, Integer)
                End If
            End If
            If PanelVerhalten.Visible Then
                If clsGlobalFunctions.IsNumber(txtVerhalten.Value) Then
                    .ID_Verhalten = CType(txtVerhalten.Value, Integer)
                End If
            End If
            If PanelQualitaet.Visible Then
                If clsGlobalFunctions.IsNumber(txtQualitaet.Value) Then
                    .ID_Qualitaet = CType(txtQualitaet.Value, Integer)
                End If
            End If
            If PanelReproduktion.Visible Then
                If clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then
                    .ID_Reproduktion = CType(txtReproduktion.Value, Integer)
                End If
            End If

            ' Quartier is written only when both the panel and the box itself are visible; the
            ' Allochthonie checkbox is gated the same way.
            If PanelQuartier.Visible And txtQuartier.Visible Then
                If clsGlobalFunctions.IsNumber(txtQuartier.Value) Then
                    .ID_Quartiertyp = CType(txtQuartier.Value, Integer)
                End If
            End If
            If PanelQuartier.Visible And chkAllochthonie.Visible Then
                .Allochthonie = chkAllochthonie.Checked
            End If

            If PanelAlter.Visible Then
                If clsGlobalFunctions.IsNumber(txtAlter.Value) Then
                    .ID_Alter = CType(txtAlter.Value, Integer)
                End If
            End If

            If PanelSubstrat.Visible Then
                If clsGlobalFunctions.IsNumber(txtSubstrat.Value) Then
                    .ID_Substrat = CType(txtSubstrat.Value, Integer)
                End If
            End If
            If PanelSubstratzustand.Visible Then
                If clsGlobalFunctions.IsNumber(txtSubstratzustand.Value) Then
                    .ID_Substratzustand = CType(txtSubstratzustand.Value, Integer)
                End If
            End If
            If PanelTraegerbaum.Visible Then
                If clsGlobalFunctions.IsNumber(txtTraegerbaum.Value) Then
                    .ID_Traegerbaum = CType(txtTraegerbaum.Value, Integer)
                End If
            End If
            If PanelDeckung.Visible Then
                If clsGlobalFunctions.IsNumber(txtDeckungsgrad.Value) Then
                    .ID_Deckungsgrad = CType(txtDeckungsgrad.Value, Integer)
                End If
            End If
            ' AnzahlMin and AnzahlMax are copied directly whenever the panel is visible, so empty
            ' bounds from the control reach the record as well.
            If PanelAnzahl.Visible Then
                .AnzahlMin = Anzahl.AnzahlMin
                .AnzahlMax = Anzahl.AnzahlMax
                If clsGlobalFunctions.IsNumber(txtAnzahlGenauigkeit.Value) Then
                    .ID_GenauigkeitAnzahl = CType(txtAnzahlGenauigkeit.Value, Integer)
                End If
            End If
            If PanelEinheit.Visible Then
                If clsGlobalFunctions.IsNumber(txtEinheit.Value) Then
                    .ID_Einheit = CType(txtEinheit.Value, Integer)
                End If
            End If
            If PanelNachweissicherheit.Visible Then
                If clsGlobalFunctions.IsNumber(txtNachweissicherheit.Value) Then
                    .ID_Nachweissicherheit = CType(txtNachweissicherheit.Value, Integer)
                End If
            End If
            ' The same two boxes serve two purposes. For classified mosses and plants they hold
            ' flowering and non-flowering counts; for every other category they hold male and
            ' female counts. Each pair is written only when its display option is on.
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.KlassifizierteMoose, clsEnums.eKategorie.KlassifiziertePflanzen
                    If Optionen.ViewControlSettingsGroup.IsAnzahlBluehend Then
                        'Blühende Exemplare
                        If clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then
                            .AnzahlBluehend = CType(txtAnzahlMaennlich.Value, Integer)
                        Else
                            .AnzahlBluehend = Nothing
                        End If
                        If clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then
                            .AnzahlNichtBluehend = CType(txtAnzahlWeiblich.Value, Integer)
                        Else
                            .AnzahlNichtBluehend = Nothing
                        End If
                    End If
                Case Else
                    If Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich Then
                        'Männchen und Weibchen
                        If clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then
                            .AnzahlMaennlich = CType(txtAnzahlMaennlich.Value, Integer)
                        Else
                            .AnzahlMaennlich = Nothing
                        End If
                        If clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then
                            .AnzahlWeiblich = CType(txtAnzahlWeiblich.Value, Integer)
                        Else
                            .AnzahlWeiblich = Nothing
                        End If
                    End If
            End Select
            ' Details are written only when the details option is on; otherwise the stored value
            ' is left unchanged.
            If Optionen.ViewControlSettingsGroup.IsAnzahlDetails Then
                .AnzahlDetails = txtDetails.Value
            End If

            ' Bemerkung is read from Text rather than Value and is always written, even when
            ' empty.
            .Bemerkung = txtBemerkung.Text
        End With
        ' Returns True whenever an object exists, however many fields were actually written.
        Return True
    End Function

#End Region


End Class
