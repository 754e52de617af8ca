' Handles closing, quick count entry and field-change logic for the group observation edit form.
' OK and Cancel both save the form layout under cRegistryName before closing, but only OK stores
' the observation, and a failed store keeps the form open. The quick entry parses a short text
' into species, accuracy and counts, writes the results into the form's controls, and may store an
' extra observation in the same group. Value-change handlers keep the species fields on species
' that CheckSelectedArt accepts and fill descriptions for the reference-list fields. Focus
' handlers mirror each field's info text in the status bar.
Namespace DevEx
Partial Public Class frmEditGruppenbeobachtung
    Inherits Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Key under which SaveFormStatus stores this form's layout; both close paths pass it together
    ''' with the application title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditGruppenbeobachtung"

    ''' <summary>
    ''' Indexes into _Bars.Caption; Status is the bar whose caption the focus handlers set and
    ''' clear.
    ''' </summary>
    Private Enum eBars
        Status = 1
    End Enum

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        ' Combos are closed before the status is saved and the form is closed, as in the OK path;
        ' Cancel stores no observation data.
        CloseCombos()

        Call _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        Me.DialogResult = DialogResult.Cancel

        Me.Close()

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim strMessage As String = ""

        ' The wait cursor covers saving; it is reset on both the failure path and the success
        ' path.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Call _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        CloseCombos()

        ' StoreData fills strMessage by reference; when it fails without a text, the generic
        ' message below is used. On failure the form stays open so the input can be corrected.
        If Not StoreData(False, strMessage) = True Then
            If strMessage = "" Then
                strMessage = "Die Beobachtung konnte nicht gespeichert werden."
            End If

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", strMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub

        End If

        Me.DialogResult = DialogResult.OK

        Me.Close()

        ' The cursor is reset after Close on success; the failure branch resets it before showing
        ' its dialog.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' txtArtExtended.ValueChanged is also handled by FilterTextBoxStyle_ValueChanged, so both
    ''' handlers run the same CheckSelectedArt correction on each change. Text that is not a number
    ''' is left untouched, and assigning a corrected value raises ValueChanged again.
    ''' </summary>
    Private Sub txtArtExtended_ValueChanged(ByVal Sender As Object) Handles txtArtExtended.ValueChanged

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArtExtended)) Then
            Dim intSelect As Integer = CInt(Werttext(txtArtExtended))
            Dim intSelected As Integer = _App.NetObjects.Functions.CheckSelectedArt(_App, intSelect)
            If Not intSelected = intSelect Then
                txtArtExtended.Value = CStr(intSelected)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raised by the count control; the work is delegated to the public method so it can also be
    ''' started from outside the form.
    ''' </summary>
    Private Sub Anzahl_ShowInputAnzahl() Handles Anzahl.ShowInputAnzahl

        Call ShowSchnelleingabeAnzahl()

    End Sub

    ''' <summary>
    ''' Checks and applies the current input, asks for a short count text in
    ''' frmAnzahlSchnelleingabe, then parses it into species, accuracy, sum, male, female and
    ''' age-time counts. The results are written into the controls. When both a sum and an age-time
    ''' count result, it stores the current observation plus a copy that carries the age-time count.
    ''' Every early exit skips the refresh calls at the end.
    ''' </summary>
    Public Sub ShowSchnelleingabeAnzahl()

        Using f As New UserControls.DevEx.frmAnzahlSchnelleingabe

            Dim strValue As String = ""
            Dim strResult1 As String = ""
            Dim strResult2 As String = ""

            Dim strTexte() As String

            ' Set by the first parse rule that matches, so later rules are skipped; the rules run
            ' in the order negative, NK, zero, plain number, compound text.
            Dim bIsInitialized As Boolean = False

            Dim blnOK As Boolean

            Dim Strings As New List(Of String)
            Dim m As String = ""

            Dim objBeobachtung As BaseClasses.clsBeobachtung

            Dim intAnzahlMaennlich As Integer = 0
            Dim intAnzahlWeiblich As Integer = 0
            Dim intAnzahlZeiten As Integer = 0

            Dim intAnzahlMax As Integer = 0
            Dim intAnzahlSumme As Integer = 0
            Dim intGenauigkeitAnzahl As BaseClasses.clsEnums.eGenauigkeit_Anzahl = BaseClasses.clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
            Dim intEinheit As Integer = 0

            Dim intID_Art As Integer = 0
            Dim intID_ArtErweitert_Kontrolle As Integer = 0

            Dim blnIsNegativNachweis As Boolean = False
            Dim blnIsNichtKartiert As Boolean = False

            Dim blnUseAlterAnzahl As Boolean = False

            Dim intID_Kategory As Integer

            ' Quick entry only runs while the minimum count is blank, so an existing count is
            ' never overwritten.
            If Not Anzahl.txtAnzahlMin.Value.ToString.Trim = "" Then Exit Sub

            ' Eingaben übernehmen
            ' Jetzt erst wird wirklich geprüft, ob ein Zeitraum eingegeben ist! Erledigt WriteDataToBeobachtung
            '
            blnOK = WriteDataToBeobachtung()

            If Not blnOK Then

                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht übernommen", "Die eingegebenen Daten konnten nicht übernommen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                Exit Sub

            End If

            ' CanStore adds one message per problem to Strings; the messages are joined with line
            ' breaks for the dialog.
            blnOK = CanStore(Strings, True, True, True)

            If Not blnOK Then

                m = Standard.Components.clsGlobalFunctions.StringListToString(Strings, "", "", True, "", vbNewLine)

                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung kann nicht gespeichert werden", m, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                Exit Sub

            End If

            ' Art erkennen und ggf. ändern 
            '
            If _App.NetObjects.Functions.IsNichtKartiert(CInt(Werttext(txtArt))) Or _App.NetObjects.Functions.IsNegativNachweis(CInt(Werttext(txtArt))) Then
                ' When the chosen species is the negative-evidence or not-mapped entry, the real
                ' species is in txtArtExtended, and its category is used below.
                intID_Art = CInt(Werttext(txtArtExtended))
            Else
                intID_Art = CInt(Werttext(txtArt))
            End If

            ' Reset
            '
            intID_Kategory = _App.NetObjects.ArtData.ArtData(intID_Art).ID_Kategorie

            ' Categories 6 and 7 switch off the age-time count, so a '+n' part is discarded for
            ' them later.
            Select Case intID_Kategory
                Case 6, 7
                    blnUseAlterAnzahl = False
                Case Else
                    blnUseAlterAnzahl = True
            End Select

            ' Alternative?
            '
            f.Application = Me.Application
            ' Cancelling the input dialog leaves the form as WriteDataToBeobachtung left it,
            ' without the final refreshes.
            If Not DirectCast(f, DevExpress.XtraEditors.XtraForm).ShowDialog(Me) = DialogResult.OK Then Exit Sub

            strValue = f.Value
            strValue = strValue.Trim

            ' Ist es eine zulässige Eingabe?
            '
            If Not bIsInitialized Then
                ' 'negativ' or '-' in any letter case marks negative evidence. The counts are
                ' cleared, the real species moves to the extended field, and the species becomes
                ' the negative-evidence entry of its category.
                If strValue.Trim.ToLower = "Negativ".ToLower Or strValue.Trim.ToLower = "-".ToLower Then
                    ' Negativnachweis
                    blnIsNegativNachweis = True

                    intGenauigkeitAnzahl = 0
                    intEinheit = 0
                    intAnzahlSumme = 0

                    intID_ArtErweitert_Kontrolle = intID_Art
                    intID_Art = _App.NetObjects.Functions.Get_ID_Art_NegativNachweis(_App.NetObjects.ArtData.ArtData(intID_ArtErweitert_Kontrolle).ID_Kategorie)

                    bIsInitialized = True

                End If
            End If

            If Not bIsInitialized Then
                ' 'nk' in any letter case works the same way, using the not-mapped entry of the
                ' category.
                If strValue.Trim.ToLower = "NK".ToLower Then
                    ' Nicht kartiert
                    blnIsNichtKartiert = True

                    intGenauigkeitAnzahl = 0
                    intEinheit = 0
                    intAnzahlSumme = 0

                    intID_ArtErweitert_Kontrolle = intID_Art
                    intID_Art = _App.NetObjects.Functions.Get_ID_Art_NichtKartiert(_App.NetObjects.ArtData.ArtData(intID_ArtErweitert_Kontrolle).ID_Kategorie)

                    bIsInitialized = True

                End If
            End If

            If Not bIsInitialized Then
                ' A plain '0' is stored with accuracy Genau and a sum of 1, not 0.
                If strValue.Trim = "0" Then
                    intGenauigkeitAnzahl = BaseClasses.clsEnums.eGenauigkeit_Anzahl.Genau
                    ' set aside: no unit enum (eEinheit_Anzahl: Individuen/Zeiten/ZeitraumAlter, IDs of tblEinheiten) in this version
                    ' intEinheit = BaseClasses.clsEnums.eEinheit_Anzahl.Individuen
                    intAnzahlSumme = 1

                    bIsInitialized = True

                End If
            End If

            If Not bIsInitialized Then
                ' Commas are replaced first, so a pair such as '3,2' fails this test and reaches
                ' the male,female split below; '12' gives sum 12 with accuracy Keine_Angaben.
                If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue.Trim.Replace(",", "#"))) Then
                    ' Nur eine Zahl
                    intGenauigkeitAnzahl = BaseClasses.clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
                    ' set aside: no unit enum (eEinheit_Anzahl: Individuen/Zeiten/ZeitraumAlter, IDs of tblEinheiten) in this version
                    ' intEinheit = BaseClasses.clsEnums.eEinheit_Anzahl.Individuen
                    intAnzahlSumme = CInt(strValue.Trim)

                    bIsInitialized = True

                End If
            End If

            If Not bIsInitialized Then
                If strValue.Contains("+") Then
                    ' Only the first two parts are read. '5+3' gives sum 5 and age-time count 3,
                    ' while '3,2+4' keeps '3,2' in strValue for the comma split below.
                    strTexte = strValue.Split("+"c)

                    strResult1 = strTexte(0).Trim
                    strResult2 = strTexte(1).Trim

                    If strResult1.Contains(",") Then
                        strValue = strResult1
                    Else
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(strResult1) Then
                            intAnzahlSumme = CInt(strResult1)
                            ' set aside: no unit enum (eEinheit_Anzahl: Individuen/Zeiten/ZeitraumAlter, IDs of tblEinheiten) in this version
                            ' intEinheit = BaseClasses.clsEnums.eEinheit_Anzahl.Zeiten
                        End If
                    End If

                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(strResult2) Then
                        intAnzahlZeiten = CInt(strResult2)
                    End If

                End If

                ' For categories 6 and 7, any age-time count parsed from the '+' part is dropped
                ' here.
                If Not blnUseAlterAnzahl Then
                    intAnzahlZeiten = 0
                End If

                If strValue.Contains(",") Then
                    ' The first part is the male count and the second the female count; parts that
                    ' are not numbers stay 0, and parts after the second are ignored.
                    strTexte = strValue.Split(","c)

                    strResult1 = strTexte(0).Trim
                    strResult2 = strTexte(1).Trim

                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(strResult1) Then
                        intAnzahlMaennlich = CInt(strResult1)
                    End If
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(strResult2) Then
                        intAnzahlWeiblich = CInt(strResult2)
                    End If

                End If

                ' A male/female pair replaces any sum from the '+' part, so '3,2+4' gives sum 5
                ' with age-time count 4. Without a pair, a lone age-time count becomes the sum:
                ' '+4' gives sum 4 and age-time count 0. Text that matches no rule, such as 'abc',
                ' leaves every count at 0.
                If intAnzahlMaennlich + intAnzahlWeiblich > 0 Then
                    intAnzahlSumme = intAnzahlMaennlich + intAnzahlWeiblich
                    If intAnzahlZeiten > 0 Then
                        ' set aside: no unit enum (eEinheit_Anzahl: Individuen/Zeiten/ZeitraumAlter, IDs of tblEinheiten) in this version
                        ' intEinheit = BaseClasses.clsEnums.eEinheit_Anzahl.Zeiten
                    Else
                        ' set aside: no unit enum (eEinheit_Anzahl: Individuen/Zeiten/ZeitraumAlter, IDs of tblEinheiten) in this version
                        ' intEinheit = BaseClasses.clsEnums.eEinheit_Anzahl.Individuen
                    End If

                ElseIf intAnzahlZeiten > 0 AndAlso intAnzahlSumme = 0 Then
                    intAnzahlSumme = intAnzahlZeiten
                    intAnzahlZeiten = 0

                    ' set aside: no unit enum (eEinheit_Anzahl: Individuen/Zeiten/ZeitraumAlter, IDs of tblEinheiten) in this version
                    ' intEinheit = BaseClasses.clsEnums.eEinheit_Anzahl.ZeitraumAlter

                End If

            End If


            ' Daten in das Form übertragen
            '
            txtArt.Value = CStr(intID_Art)
            ' intID_ArtErweitert_Kontrolle stays 0 unless negative evidence or NK was entered, so
            ' otherwise the extended field is set to '0'.
            txtArtExtended.Value = CStr(intID_ArtErweitert_Kontrolle)

            CheckCombo(txtAnzahlGenauigkeit, CStr(intGenauigkeitAnzahl))
            CheckCombo(txtEinheit, CStr(intEinheit))

            ' Zero counts are shown as empty fields; the parse never sets intAnzahlMax, so the
            ' maximum is cleared here.
            If intAnzahlSumme > 0 Then
                Anzahl.txtAnzahlMin.Value = CStr(intAnzahlSumme)
            Else
                Anzahl.txtAnzahlMin.Value = ""
            End If

            If intAnzahlMax > 0 Then
                Anzahl.txtAnzahlMax.Value = CStr(intAnzahlMax)
            Else
                Anzahl.txtAnzahlMax.Value = ""
            End If

            If intAnzahlMaennlich > 0 Then
                txtAnzahlMaennlich.Value = CStr(intAnzahlMaennlich)
            Else
                txtAnzahlMaennlich.Value = ""
            End If

            If intAnzahlWeiblich > 0 Then
                txtAnzahlWeiblich.Value = CStr(intAnzahlWeiblich)
            Else
                txtAnzahlWeiblich.Value = ""
            End If

            'Die Alter-Anzahl
            '
            If intAnzahlSumme > 0 AndAlso intAnzahlZeiten > 0 Then

                ' The current observation is stored before the copy is made; if storing fails, the
                ' message is shown and no copy is created.
                If Not StoreData(False, m) = True Then
                    Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", m, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                    Exit Sub

                End If

                ' Neues Objekt
                '
                objBeobachtung = DirectCast(Me.Beobachtung, BaseClasses.clsBeobachtung).CopyBeobachtung

                ' The copy joins the same group and takes the age-time count as its minimum, with
                ' no sex counts and accuracy Keine_Angaben, before it is stored.
                If objBeobachtung IsNot Nothing Then
                    With objBeobachtung
                        .GUID_Group = DirectCast(Me.Beobachtung, BaseClasses.clsBeobachtung).GUID_Group
                        .AnzahlMin = intAnzahlZeiten
                        .AnzahlMaennlich = Nothing
                        .AnzahlWeiblich = Nothing
                        .ID_GenauigkeitAnzahl = BaseClasses.clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
                        ' set aside: no unit enum (eEinheit_Anzahl: Individuen/Zeiten/ZeitraumAlter, IDs of tblEinheiten) in this version
                        ' .ID_Einheit = BaseClasses.clsEnums.eEinheit_Anzahl.ZeitraumAlter
                        .Store(True)
                    End With
                End If


            End If

            ' Re-applies the extended species combo using the final species and extended ID from
            ' the parse.
            CheckComboArtExtended(intID_Art, CStr(intID_ArtErweitert_Kontrolle))

        End Using

        ' These refreshes run only when the dialog was confirmed and all steps succeeded, after
        ' the Using block has disposed the input form.
        RefreshPflichtfelder()

        RefreshDesign()
        RefreshEnabled()

    End Sub

    ''' <summary>
    ''' Shared handler for all listed controls; senders that are not a FilterTextBox do nothing
    ''' here, and each branch reacts only to its own control.
    ''' </summary>
    Private Sub FilterTextBoxStyle_ValueChanged(ByVal Sender As Object) Handles txtBestimmer.ValueChanged, txtSammlung.ValueChanged, txtArt.ValueChanged, txtArtExtended.ValueChanged, txtNachweistyp.ValueChanged, txtAlter.ValueChanged, txtVerhalten.ValueChanged, txtQualitaet.ValueChanged, txtReproduktion.ValueChanged, txtQuartier.ValueChanged, txtNachweissicherheit.ValueChanged, txtSubstrat.ValueChanged, txtSubstratzustand.ValueChanged, txtTraegerbaum.ValueChanged, txtDeckungsgrad.ValueChanged, txtAnzahlGenauigkeit.ValueChanged, txtEinheit.ValueChanged, txtAnzahlMaennlich.ValueChanged, txtAnzahlWeiblich.ValueChanged, txtDetails.ValueChanged, Anzahl.ValueChanged

        Dim txt As Standard.Controls.DevEx.FilterTextBox

        Dim intSelect As Integer
        Dim intSelected As Integer

        If TypeOf Sender Is Standard.Controls.DevEx.FilterTextBox Then
            txt = DirectCast(Sender, Standard.Controls.DevEx.FilterTextBox)

            If txt Is txtArt Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArt)) Then
                    intSelect = CInt(Werttext(txtArt))
                    intSelected = _App.NetObjects.Functions.CheckSelectedArt(_App, intSelect)
                    If Not intSelected = intSelect Then
                        txtArt.Value = CStr(intSelected)
                    End If
                End If
                ' intSelected stays 0 when txtArt holds no number, so the extended combo is then
                ' set up for species 0 with an empty value.
                CheckComboArtExtended(intSelected, "")

                SetCheckRefItemsValid()

                RefreshPflichtfelder()

                RefreshDesign()
                RefreshEnabled()
            End If

            If txt Is txtArtExtended Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArtExtended)) Then
                    intSelect = CInt(Werttext(txtArtExtended))
                    intSelected = _App.NetObjects.Functions.CheckSelectedArt(_App, intSelect)
                    If Not intSelected = intSelect Then
                        txtArtExtended.Value = CStr(intSelected)
                    End If
                End If

                ' Unlike the txtArt branch, only the enabled states are refreshed here, not the
                ' mandatory fields or the design.
                SetCheckRefItemsValid()

                RefreshEnabled()

            End If

            If txt Is txtAnzahlGenauigkeit Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtAnzahlGenauigkeit)) Then
                    ' The chosen accuracy is passed to the count control before the mandatory
                    ' fields and the design are refreshed.
                    Anzahl.ID_GenauigkeitAnzahl = CInt(Werttext(txtAnzahlGenauigkeit))
                End If

                RefreshPflichtfelder()

                RefreshDesign()
            End If

            ' Each reference-list field gets its description from its own table.
            If txt Is txtNachweistyp Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblNachweistyp)
            If txt Is txtVerhalten Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblVerhalten)
            If txt Is txtEinheit Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblEinheiten)

            If txt Is txtReproduktion Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblReproduktion)
            If txt Is txtQualitaet Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblQualitaet)
            If txt Is txtQuartier Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblQuartiertyp)

            If txt Is txtAlter Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblAlter)

            If txt Is txtSubstrat Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblSubstrat)
            If txt Is txtSubstratzustand Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblSubstratzustand)

            If txt Is txtDeckungsgrad Then SetDescriptionRefListItems(txt, Tables.clsTables.eTables.tblDeckungsgrad)

        End If

    End Sub

    Private Sub txtNachweistyp_GotFocusEx(ByVal Sender As Object) Handles txtNachweistyp.GotFocusEx, txtAlter.GotFocusEx, txtVerhalten.GotFocusEx, txtQualitaet.GotFocusEx, txtReproduktion.GotFocusEx, txtQuartier.GotFocusEx, txtSubstrat.GotFocusEx, txtSubstratzustand.GotFocusEx, txtTraegerbaum.GotFocusEx, txtDeckungsgrad.GotFocusEx, txtEinheit.GotFocusEx

        If TypeOf Sender Is Standard.Controls.DevEx.FilterTextBox Then
            ' Shows the focused field's InfoText in the status bar; LostFocusEx below clears it
            ' again for the same controls.
            _Bars.Caption(eBars.Status) = DirectCast(Sender, Standard.Controls.DevEx.FilterTextBox).InfoText
        End If

    End Sub

    Private Sub txtVerhalten_LostFocusEx(ByVal sender As Object) Handles txtNachweistyp.LostFocusEx, txtAlter.LostFocusEx, txtVerhalten.LostFocusEx, txtQualitaet.LostFocusEx, txtReproduktion.LostFocusEx, txtQuartier.LostFocusEx, txtSubstrat.LostFocusEx, txtSubstratzustand.LostFocusEx, txtTraegerbaum.LostFocusEx, txtDeckungsgrad.LostFocusEx, txtEinheit.LostFocusEx
        If TypeOf sender Is Standard.Controls.DevEx.FilterTextBox Then
            _Bars.Caption(eBars.Status) = ""
        End If
    End Sub

End Class
End Namespace
