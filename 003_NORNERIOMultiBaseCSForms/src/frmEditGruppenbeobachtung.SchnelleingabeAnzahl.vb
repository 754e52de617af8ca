' Handles quick entry of counts and the shared field events for the group observation edit form.
' ShowSchnelleingabeAnzahl first writes the form's fields into the observation and checks that the
' observation could be stored. It then reads one text from a dialog and maps it onto species,
' count accuracy, unit, minimum count and male/female counts. Parsing runs as a chain of checks
' guarded by blnFound, and the plus and comma forms can both contribute to the same input. When
' both a total and a second minimum count result, the observation is stored and a copy in the same
' group carries the second number; the event handlers keep species validation, count accuracy,
' reference-list descriptions and the status label in step with the edited controls.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class frmEditGruppenbeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Eigenschaften"

#End Region


#Region "Funktionen"

    ''' <summary>
    '''     Zeigt eine Eingabemaske für die Schnelleingabe einer Anzahl an und überträgt die eingegebenen Werte in die
    '''     Eingabefelder. Wurden Gesamtzahl und Paare eingegeben, wird zusätzlich eine Kopie der Beobachtung mit der
    '''     Anzahl der Paare angelegt.
    ''' </summary>
    Public Overloads Sub ShowSchnelleingabeAnzahl()

        Dim frmAnzahl As New UserControls.frmAnzahlSchnelleingabe
        Dim oBeob As clsBeobachtung
        Dim strSchnelleingabe As String = ""
        Dim strString1 As String = ""
        Dim strString2 As String = ""
        Dim strSplit() As String
        Dim blnFound As Boolean = False
        Dim lstMessages As New List(Of String)
        Dim strMessages As String = ""
        Dim intMinM As Integer = 0
        Dim intMinF As Integer = 0
        Dim intMin As Integer = 0
        Dim intAnzahlmin As Integer = 0
        Dim intAnzahlmax As Integer = 0
        Dim enuAnzahlgenauigkeit As clsEnums.eGenauigkeit_Anzahl = clsEnums.eGenauigkeit_Anzahl.Exakt
        Dim intEinheit As Integer = 0
        Dim intArtExtended As Integer = 0
        ' Stays 0 unless Negativ or NK is entered, yet it is always written back into
        ' txtArtExtended at the end, so any other input leaves that field at 0.
        Dim intArtSave As Integer = 0
        Dim blnNegativNachweis As Boolean = False
        Dim blnNichtkartiert As Boolean = False
        Dim blnIndividuenAngabe As Boolean = False

        'Nur ausführen, wenn noch keine Anzahl eingetragen ist
        If Anzahl.txtAnzahlMin.Value.ToString.Trim <> "" Then Exit Sub

        'Daten in Beobachtung schreiben
        If Not WriteDataToBeobachtung() Then
            MessageBox.Show("Die eingegebenen Daten konnten nicht übernommen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'Die Mindestinhalte müssen zur Verfügung stehen
        If Not CanStore(lstMessages, True, True, True) Then
            ' CanStore fills lstMessages with the reasons, and they are joined one per line into a
            ' single message box.
            strMessages = Standard.Components.clsGlobalFunctions.StringListToString(lstMessages, "", "", True, "", vbNewLine)
            MessageBox.Show(strMessages, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'Daten abfragen
        If _App.NetObjects.Functions.IsNichtKartiert(txtArt.Value) Or _App.NetObjects.Functions.IsNegativNachweis(txtArt.Value) Then
            ' For a not-mapped or negative-evidence entry, txtArt holds the substitute species and
            ' the real species sits in txtArtExtended, so the category lookup below must use the
            ' latter.
            intArtExtended = txtArtExtended.Value
        Else
            intArtExtended = txtArt.Value
        End If

        ' Breeding and guest birds get no individuals figure, so for them the second number of a
        ' plus entry is dropped further down (intMin reset to 0) and no copy is made.
        Select Case _App.NetObjects.ArtData.ArtData(intArtExtended).ID_Kategorie
            Case clsEnums.eKategorie.Brutvogel, clsEnums.eKategorie.Gastvogel
                blnIndividuenAngabe = False
            Case Else
                blnIndividuenAngabe = True
        End Select

        'Daten übernehmen
        With frmAnzahl

            .Application = Application
            ' Cancelling ends here after the form data has already been written into the
            ' observation; no field is changed.
            If .ShowDialog <> DialogResult.OK Then Exit Sub
            strSchnelleingabe = .Value.Trim

        End With

        '- Wenn Negativ eingegeben wurde
        If Not blnFound Then
            ' Both 'Negativ' and '-' match case-insensitively; the real species is kept in
            ' intArtSave and the species becomes the negative-evidence entry of the same category.
            If strSchnelleingabe.Trim.ToLower = "Negativ".ToLower Or strSchnelleingabe.Trim.ToLower = "-".ToLower Then
                blnNegativNachweis = True
                enuAnzahlgenauigkeit = clsEnums.eGenauigkeit_Anzahl.Negativnachweis
                intEinheit = clsEnums.eEinheit.Anzahl
                intAnzahlmin = 0
                intArtSave = intArtExtended
                intArtExtended = _App.NetObjects.Functions.Get_ID_Art_NegativNachweis(_App.NetObjects.ArtData.ArtData(intArtSave).ID_Kategorie)
                blnFound = True
            End If
        End If

        '- Wenn NK eingegeben wurde
        If Not blnFound Then
            ' NK uses the same accuracy value as negative evidence; only the substitute species
            ' differs.
            If strSchnelleingabe.Trim.ToLower = "NK".ToLower Then
                blnNichtkartiert = True
                enuAnzahlgenauigkeit = clsEnums.eGenauigkeit_Anzahl.Negativnachweis
                intEinheit = clsEnums.eEinheit.Anzahl
                intAnzahlmin = 0
                intArtSave = intArtExtended
                intArtExtended = _App.NetObjects.Functions.Get_ID_Art_NichtKartiert(_App.NetObjects.ArtData.ArtData(intArtSave).ID_Kategorie)
                blnFound = True
            End If
        End If

        '- Wenn 0 eingegeben wurde
        If Not blnFound Then
            ' A zero becomes minimum 1 with the accuracy for an exceeded known value, because a
            ' count of 0 would be written as an empty field below.
            If strSchnelleingabe.Trim = "0" Then
                enuAnzahlgenauigkeit = clsEnums.eGenauigkeit_Anzahl.UeberschrittenerWertBekannt
                intEinheit = clsEnums.eEinheit.individuen_unklar
                intAnzahlmin = 1
                blnFound = True
            End If
        End If

        '- Wenn nur eine Zahl eingegeben wurde
        If Not blnFound Then
            ' Commas are swapped for '#' before the test so that a text like '2,3' cannot pass as
            ' a number and falls through to the male/female branch. Example: '12' gives minimum
            ' 12, exact, unit unclear individuals.
            If IsNumber(strSchnelleingabe.Trim.Replace(",", "#")) Then
                enuAnzahlgenauigkeit = clsEnums.eGenauigkeit_Anzahl.Exakt
                intEinheit = clsEnums.eEinheit.individuen_unklar
                intAnzahlmin = strSchnelleingabe.Trim
                blnFound = True
            End If
        End If

        '- Wenn Paare und Gesamt eingegeben wurde mit Plus-Zeichen getrennt
        If Not blnFound Then
            ' blnFound is never set in this branch, so the comma branch still runs afterwards.
            ' Example '4+9': intAnzahlmin 4 with unit Paare, intMin 9.
            If strSchnelleingabe.Contains("+") Then

                strSplit = strSchnelleingabe.Split("+")
                strString1 = strSplit(0).Trim
                strString2 = strSplit(1).Trim

                If strString1.Contains(",") Then
                    ' A left part like '2,3' replaces the whole input, so the comma branch below
                    ' reads males and females from it while the right part stays in intMin.
                    ' Example '2,3+10': males 2, females 3, intMin 10.
                    strSchnelleingabe = strString1
                Else
                    If IsNumber(strString1) Then
                        intAnzahlmin = strString1
                        intEinheit = clsEnums.eEinheit.Paare
                    End If
                End If

                If IsNumber(strString2) Then intMin = strString2

            End If

            ' Runs for every input not matched above, not only plus entries; for breeding and
            ' guest birds any second number is discarded here.
            If Not blnIndividuenAngabe Then intMin = 0

        End If

        '- Wenn m,w eingegeben wurde - Komma getrennt
        If Not blnFound Then
            ' Only the first two comma parts are used, and a part that is not a number leaves its
            ' count at 0.
            If strSchnelleingabe.Contains(",") Then

                strSplit = strSchnelleingabe.Split(",")
                strString1 = strSplit(0).Trim
                strString2 = strSplit(1).Trim

                If IsNumber(strString1) Then intMinM = strString1
                If IsNumber(strString2) Then intMinF = strString2

            End If
        End If

        'Werte übertragen
        If intMinM + intMinF > 0 Then
            ' Males plus females override any earlier minimum. If a second number remains, the
            ' unit becomes pairs: '2,3+10' gives minimum 5 in pairs and 10 for the copy.
            intAnzahlmin = intMinM + intMinF
            If intMin > 0 Then
                intEinheit = clsEnums.eEinheit.Paare
            Else
                intEinheit = clsEnums.eEinheit.individuen_unklar
            End If
        Else
            ' A plus entry with only a right number, such as '+10', turns that number into the
            ' minimum count with unit min_anzahl; intMin is cleared so no copy is made.
            If intMin > 0 AndAlso intAnzahlmin = 0 Then
                intAnzahlmin = intMin
                intMin = 0
                intEinheit = clsEnums.eEinheit.min_anzahl
            End If
        End If

        ' txtArt receives the substitute species for Negativ/NK and the real one otherwise;
        ' txtArtExtended gets intArtSave, which is 0 in the ordinary case.
        txtArt.Value = intArtExtended
        txtArtExtended.Value = intArtSave
        CheckCombo(txtAnzahlGenauigkeit, enuAnzahlgenauigkeit)
        CheckCombo(txtEinheit, intEinheit)
        ' Zero counts are written as empty fields. intAnzahlmax is never set in this method, so
        ' the maximum is always cleared.
        If intAnzahlmin > 0 Then Anzahl.txtAnzahlMin.Value = intAnzahlmin Else Anzahl.txtAnzahlMin.Value = ""
        If intAnzahlmax > 0 Then Anzahl.txtAnzahlMax.Value = intAnzahlmax Else Anzahl.txtAnzahlMax.Value = ""
        If intMinM > 0 Then txtAnzahlMaennlich.Value = intMinM Else txtAnzahlMaennlich.Value = ""
        If intMinF > 0 Then txtAnzahlWeiblich.Value = intMinF Else txtAnzahlWeiblich.Value = ""

        'Daten nochmal aktualisieren
        If intAnzahlmin > 0 AndAlso intMin > 0 Then
            ' The edited observation is stored before the copy is made; if storing fails, the copy
            ' is skipped and the filled fields remain.
            If Not StoreData(False, strMessages) Then
                MessageBox.Show(strMessages, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'Kopie erstellen
            oBeob = Beobachtung.CopyBeobachtung
            If Not oBeob Is Nothing Then
                With oBeob
                    .GUID_Group = Beobachtung.GUID_Group
                    .AnzahlMin = intMin
                    .AnzahlMaennlich = Nothing
                    .AnzahlWeiblich = Nothing
                    .ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Exakt
                    .ID_Einheit = clsEnums.eEinheit.min_anzahl
                    .Store(True)
                End With
            End If
        End If

        'Artauswahl aktualisieren
        CheckComboArtExtended(intArtExtended, intArtSave)

        'Design aktualisieren
        RefreshBackColors()
        RefreshDesign()
        RefreshEnabled()

    End Sub

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' One handler serves all listed controls, but only the species fields, the count accuracy and
    ''' the reference-list fields trigger actions; the others pass through without effect.
    ''' </summary>
    Private Sub FilterTextBoxStyle_ValueChanged(ByVal Sender As Object) Handles txtArt.ValueChanged,
        txtBestimmer.ValueChanged,
        txtArtExtended.ValueChanged,
        txtQualitaet.ValueChanged,
        txtVerhalten.ValueChanged,
        txtNachweistyp.ValueChanged,
        txtDetails.ValueChanged,
        txtAnzahlWeiblich.ValueChanged,
        txtAnzahlMaennlich.ValueChanged,
        txtEinheit.ValueChanged,
        txtQuartier.ValueChanged,
        txtReproduktion.ValueChanged,
        txtSammlung.ValueChanged,
        txtNachweissicherheit.ValueChanged,
        txtAnzahlGenauigkeit.ValueChanged,
        Anzahl.ValueChanged,
        txtAlter.ValueChanged,
        txtSubstrat.ValueChanged,
        txtSubstratzustand.ValueChanged,
        txtTraegerbaum.ValueChanged,
        txtDeckungsgrad.ValueChanged

        Dim txt As FilterTextBox
        Dim intArt As Integer
        Dim intArtValid As Integer

        If TypeOf Sender Is FilterTextBox Then

            txt = CType(Sender, FilterTextBox)

            If txt Is txtArt Then
                ' CheckSelectedArt may return a different species than the one entered, and that
                ' replacement is written back. If the value is not numeric, intArtValid stays 0
                ' and is passed on as such.
                If IsNumber(txtArt.Value) Then
                    intArt = txtArt.Value
                    intArtValid = _App.NetObjects.Functions.CheckSelectedArt(_App, intArt)
                    If Not intArtValid = intArt Then
                        txtArt.Value = intArtValid
                    End If
                End If

                ' The extended species choice is rebuilt from the validated species, then
                ' reference item validity and the form's appearance are refreshed.
                CheckComboArtExtended(intArtValid, "")
                SetCheckRefItemsValid()
                RefreshBackColors()
                RefreshDesign()
                RefreshEnabled()
            End If

            If txt Is txtArtExtended Then
                If IsNumber(txtArtExtended.Value) Then
                    intArt = txtArtExtended.Value
                    intArtValid = _App.NetObjects.Functions.CheckSelectedArt(_App, intArt)
                    If Not intArtValid = intArt Then
                        txtArtExtended.Value = intArtValid
                    End If
                End If

                SetCheckRefItemsValid()
                RefreshEnabled()
            End If

            If txt Is txtAnzahlGenauigkeit Then
                ' Passes the accuracy to the count control to keep both in step, before colours
                ' and design are refreshed.
                Anzahl.ID_GenauigkeitAnzahl = txtAnzahlGenauigkeit.Value
                RefreshBackColors()
                RefreshDesign()
            End If


            ' Each reference-list field is paired with its own lookup table for
            ' SetDescriptionRefListItems.
            If txt Is txtNachweistyp Then SetDescriptionRefListItems(txt, clsTables.eTables.tblFundortart_Details)
            If txt Is txtVerhalten Then SetDescriptionRefListItems(txt, clsTables.eTables.tblVerhalten)
            If txt Is txtEinheit Then SetDescriptionRefListItems(txt, clsTables.eTables.tblAnzahlEinheiten)
            If txt Is txtReproduktion Then SetDescriptionRefListItems(txt, clsTables.eTables.tblReproduktion)
            If txt Is txtQualitaet Then SetDescriptionRefListItems(txt, clsTables.eTables.tblQualitaet)
            If txt Is txtQuartier Then SetDescriptionRefListItems(txt, clsTables.eTables.tblQuartier)
            If txt Is txtAlter Then SetDescriptionRefListItems(txt, clsTables.eTables.tblAlter)
            If txt Is txtSubstrat Then SetDescriptionRefListItems(txt, clsTables.eTables.tblSubstrat)
            If txt Is txtSubstratzustand Then SetDescriptionRefListItems(txt, clsTables.eTables.tblSubstratZustand)
            If txt Is txtDeckungsgrad Then SetDescriptionRefListItems(txt, clsTables.eTables.tblDeckungsgrad)

        End If

    End Sub


    Private Sub txtNachweistyp_GotFocusEx(ByVal Sender As Object) Handles txtNachweistyp.GotFocusEx,
        txtVerhalten.GotFocusEx,
        txtAlter.GotFocusEx,
        txtQuartier.GotFocusEx,
        txtEinheit.GotFocusEx,
        txtQualitaet.GotFocusEx,
        txtReproduktion.GotFocusEx,
        txtTraegerbaum.GotFocusEx,
        txtSubstrat.GotFocusEx,
        txtSubstratzustand.GotFocusEx,
        txtDeckungsgrad.GotFocusEx
        ' Focus on a reference field shows its InfoText in the status bar, and the LostFocusEx
        ' handler below clears it again.
        If TypeOf Sender Is FilterTextBox Then lblStatus.Text = CType(Sender, FilterTextBox).InfoText
    End Sub

    Private Sub txtVerhalten_LostFocusEx(ByVal sender As Object) Handles txtNachweistyp.LostFocusEx,
        txtVerhalten.LostFocusEx,
        txtAlter.LostFocusEx,
        txtQuartier.LostFocusEx,
        txtEinheit.LostFocusEx,
        txtQualitaet.LostFocusEx,
        txtReproduktion.LostFocusEx,
        txtTraegerbaum.LostFocusEx,
        txtSubstrat.LostFocusEx,
        txtSubstratzustand.LostFocusEx,
        txtDeckungsgrad.LostFocusEx
        ' Clears the status text that was set when the field gained focus.
        If TypeOf sender Is FilterTextBox Then lblStatus.Text = ""
    End Sub

#End Region

End Class
