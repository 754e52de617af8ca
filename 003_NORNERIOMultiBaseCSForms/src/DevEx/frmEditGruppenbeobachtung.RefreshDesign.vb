' Adapts the Gruppenbeobachtung edit form to the current options, the observation's category and
' the species in txtArt, and checks the entries before storing. RefreshDesign sets each layout
' item's visibility from Optionen.ViewControlSettingsGroup, lets a Optionen.RequiredFields flag
' force its field to show, and then calls ZeilenAnordnen to rearrange the rows.
' RefreshPflichtfelder marks required editors, but only when marking is switched on in the view
' settings. CanStore reads the visibilities that RefreshDesign set, so it checks only fields
' currently shown; RefreshDesign has to run first for CanStore to see the right fields. IDWert
' turns editor text into an ID for these comparisons.
Imports System.Windows.Forms

Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevEx
Partial Public Class frmEditGruppenbeobachtung
    Inherits Standard.Controls.DevEx.frmBase

#Region " Deklarationen "

    ''' <summary>
    ''' Works section by section, each ending in one Visibility assignment, so every layout item
    ''' gets a fresh value on each call and no earlier state carries over.
    ''' </summary>
    Private Sub RefreshDesign()

        Dim intArtID As Integer = 0
        Dim blnIsVisible As Boolean
        Dim blnIsFledermaus As Boolean

        ' Pairs with ResumeLayout(True) at the end, so the many visibility and text changes below
        ' are laid out once rather than after each assignment.
        SuspendLayout()

        ' ***** Bestimmer
        blnIsVisible = Optionen.ViewControlSettingsGroup.IsBestimmer
        ' A field marked required is shown even when its view option hides it, so the user can
        ' fill it in and CanStore's matching check can apply.
        If Optionen.RequiredFields.Bestimmer Then blnIsVisible = True
        itemBestimmer.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Sammlung
        itemSammlung.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsSammlung)

        ' ***** Art
        itemArt.Visibility = Sichtbarkeit(True)
        ' Hidden by default; shown with a label only when the species ID is one of three special
        ' kinds. The ElseIf chain means the first match wins, so an ID that is a Negativnachweis
        ' is never tested for the other two.
        itemArtExtended.Visibility = Sichtbarkeit(False)
        ' Blank or non-numeric species text skips all three checks and leaves the extra label
        ' hidden.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArt)) Then
            If clsGlobalFunctions.IsNegativnachweis(CInt(Werttext(txtArt))) Then
                itemArtExtended.Visibility = Sichtbarkeit(True)
                itemArtExtended.Text = "Negativnachweis"
            ElseIf clsGlobalFunctions.IsNichtKartiert(CInt(Werttext(txtArt))) Then
                itemArtExtended.Visibility = Sichtbarkeit(True)
                itemArtExtended.Text = "Nicht kartierte Art"
            ElseIf clsGlobalFunctions.IsDummyArt(CInt(Werttext(txtArt))) Then
                itemArtExtended.Visibility = Sichtbarkeit(True)
                itemArtExtended.Text = "Nicht eingepflegte Art"
            End If
        End If

        ' ***** Nachweistyp
        blnIsVisible = Optionen.ViewControlSettingsGroup.IsNachweistyp
        If Optionen.RequiredFields.Nachweistyp Then blnIsVisible = True
        itemNachweistyp.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Alter
        blnIsVisible = False
        If _Beobachtung IsNot Nothing Then
            ' Without an observation Alter stays hidden. Voegel and Pflanzen follow
            ' the option. Saeugetiere shows it only for a bat when ID_AddIn is 13. All other
            ' categories hide it.
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Voegel
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsAlter
                Case eKategorie.Saeugetiere
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArt)) Then
                        ' intArtID is set only on this path and is not read outside the
                        ' Saeugetiere branch.
                        intArtID = CInt(Werttext(txtArt))
                        If clsGlobalFunctions.IsFledermaus(intArtID, _App) Then
                            If _Beobachtung.ID_AddIn = 13 Then
                                blnIsVisible = Optionen.ViewControlSettingsGroup.IsAlter
                            End If
                        End If
                    End If
                Case eKategorie.Pflanzen
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsAlter
            End Select
        End If
        itemAlter.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Verhalten
        blnIsVisible = Optionen.ViewControlSettingsGroup.IsVerhalten
        If Optionen.RequiredFields.Verhalten Then blnIsVisible = True
        itemVerhalten.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Qualität
        blnIsVisible = Optionen.ViewControlSettingsGroup.IsQualitaet
        If Optionen.RequiredFields.Qualitaet Then blnIsVisible = True
        itemQualitaet.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Reproduktion
        blnIsVisible = Optionen.ViewControlSettingsGroup.IsReproduktion
        If Optionen.RequiredFields.Reproduktion Then blnIsVisible = True
        itemReproduktion.Visibility = Sichtbarkeit(blnIsVisible)

        ' Quartier oder Allochthonie anzeigen
        blnIsFledermaus = False
        ' Computed from the species alone, independent of the category and of _Beobachtung, so
        ' Quartier and Allochthonie still switch when there is no observation.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArt)) Then
            blnIsFledermaus = clsGlobalFunctions.IsFledermaus(CInt(Werttext(txtArt)), _App)
        End If

        ' The one IsAllochthonie option governs both items. When it is on, exactly one of them
        ' shows: Quartier for a bat, Allochthonie otherwise. When it is off, both are hidden.
        ' Example: option on and a blank species gives blnIsFledermaus False, so Allochthonie
        ' shows.
        itemQuartier.Visibility = Sichtbarkeit(If(Optionen.ViewControlSettingsGroup.IsAllochthonie, blnIsFledermaus, False))
        itemAllochthonie.Visibility = Sichtbarkeit(If(Optionen.ViewControlSettingsGroup.IsAllochthonie, blnIsFledermaus = False, False))

        ' ***** Anzahl
        blnIsVisible = Optionen.ViewControlSettingsGroup.IsAnzahl
        If Optionen.RequiredFields.Anzahl Then blnIsVisible = True
        itemAnzahl.Visibility = Sichtbarkeit(blnIsVisible)
        ' Genauigkeit has no option of its own and follows Anzahl, so hiding Anzahl also hides it
        ' and skips CanStore's Genauigkeit check.
        itemAnzahlGenauigkeit.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Einheit
        blnIsVisible = Optionen.ViewControlSettingsGroup.IsEinheit
        If Optionen.RequiredFields.Einheit Then blnIsVisible = True
        itemEinheit.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Nachweissicherheit
        itemNachweissicherheit.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsNachweissicherheit)

        ' ***** Substrat
        blnIsVisible = False
        ' Substrat, Substratzustand, Träger/Baum and Deckungsgrad appear only for Pflanzen and
        ' Pilze. Without an observation they stay hidden.
        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Pilze
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsSubstrat
            End Select
        End If
        itemSubstrat.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Substratzustand
        blnIsVisible = False
        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Pilze
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsSubstratzustand
            End Select
        End If
        itemSubstratzustand.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Träger, Baum
        blnIsVisible = False
        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Pilze
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsTraegerbaum
            End Select
        End If
        itemTraegerbaum.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Deckungsgrad
        blnIsVisible = False
        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Pilze
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsDeckung
            End Select
        End If
        itemDeckungsgrad.Visibility = Sichtbarkeit(blnIsVisible)

        ' ***** Anzahl > Details
        blnIsVisible = True
        ' The labels are reset before the category switch, so leaving Pflanzen or Pilze
        ' restores männlich/weiblich. Without an observation both rows are shown with these
        ' labels.
        itemAnzahlMaennlich.Text = "Anzahl männlich"
        itemAnzahlWeiblich.Text = "Anzahl weiblich"
        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Pilze
                    ' For plants and fungi the same two rows collect flowering and non-flowering
                    ' counts, under a separate option from the male/female one.
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsAnzahlBluehend
                    itemAnzahlMaennlich.Text = "Anzahl blühend"
                    itemAnzahlWeiblich.Text = "Anzahl nicht blühend"
                Case Else
                    blnIsVisible = Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich
            End Select
        End If
        itemAnzahlMaennlich.Visibility = Sichtbarkeit(blnIsVisible)
        itemAnzahlWeiblich.Visibility = Sichtbarkeit(blnIsVisible)

        ' Depends only on its own option, with no category or observation test.
        itemDetails.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsAnzahlDetails)

        ' ***** Elmente neu anordnen
        ZeilenAnordnen()

        ' ResumeLayout(True) performs the layout that was held back. DoEvents then processes
        ' queued window messages so the form repaints before returning, which can also run other
        ' event handlers at this point.
        ResumeLayout(True)
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Public, so callers can refresh the required-field marking on its own without rebuilding the
    ''' layout.
    ''' </summary>
    Public Sub RefreshPflichtfelder()

        ' ***** Pflichtfelder markieren ?
        Dim MarkRequiredControls As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
        ' Holds a local reference only; setting it to Nothing at the end clears this variable, not
        ' Optionen.RequiredFields.
        Dim PrRequiredFields As clsRequiredFields = Optionen.RequiredFields

        ' ***** Pflichtfelder ganz normale Controls
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtArt, MarkRequiredControls)
        ' The species editor above is marked whenever marking is on, matching CanStore's
        ' unconditional species check. Every other editor also needs its own RequiredFields flag.
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Anzahl, MarkRequiredControls AndAlso PrRequiredFields.Anzahl)
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtAnzahlGenauigkeit, MarkRequiredControls AndAlso PrRequiredFields.GenauigkeitAnzahl)
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtEinheit, MarkRequiredControls AndAlso PrRequiredFields.Einheit)
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtNachweistyp, MarkRequiredControls AndAlso PrRequiredFields.Nachweistyp)
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtVerhalten, MarkRequiredControls AndAlso PrRequiredFields.Verhalten)
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtQualitaet, MarkRequiredControls AndAlso PrRequiredFields.Qualitaet)
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtReproduktion, MarkRequiredControls AndAlso PrRequiredFields.Reproduktion)

        PrRequiredFields = Nothing

    End Sub

    ''' <summary>
    ''' Runs every check rather than stopping at the first failure, so Errors lists all problems and
    ''' the result is False if any check failed. Errors is ByRef: when it is passed as Nothing, a
    ''' new list is created and handed back; a list that is passed in is appended to, not cleared.
    ''' The Exclude flags skip only the required checks for Anzahl, Genauigkeit and Einheit.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing, Optional ByVal Exclude_RequiredFields_Anzahl As Boolean = False, Optional ByVal Exclude_RequiredFields_GenauigkeitAnzahl As Boolean = False, Optional ByVal Exclude_RequiredFields_Einheit As Boolean = False) As Boolean

        Dim blnReturn As Boolean = True

        If Errors Is Nothing Then Errors = New List(Of String)

        ' A species is required regardless of options. Both non-numeric text and ID 0 give the
        ' same message.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArt)) Then
            Errors.Add("Bitte geben Sie einen Artnamen an.")
            blnReturn = False
        Else
            If CInt(Werttext(txtArt)) = 0 Then
                Errors.Add("Bitte geben Sie einen Artnamen an.")
                blnReturn = False
            End If
        End If

        ' Consistency checks on the count run only while Anzahl is shown. Any visibility other
        ' than Always skips them.
        If itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
            Dim enmGenauigkeit As eGenauigkeit_Anzahl = eGenauigkeit_Anzahl.Keine_Angaben
            ' Blank or non-numeric Genauigkeit stays Keine_Angaben and falls to Case Else. A
            ' numeric value is converted directly to the enum.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtAnzahlGenauigkeit)) Then enmGenauigkeit = CInt(Werttext(txtAnzahlGenauigkeit))

            Select Case enmGenauigkeit
                Case eGenauigkeit_Anzahl.Genau
                    If Anzahl.AnzahlMin Is Nothing OrElse Anzahl.AnzahlMax Is Nothing Then
                        ' Missing or inverted min/max only blocks a new observation. Existing
                        ' records pass these count checks unchanged.
                        If Beobachtung_IsNew Then
                            Errors.Add("Bitte geben Sie eine minimale und eine maximale Anzahl an.")
                            blnReturn = False
                        End If
                    Else
                        ' Example: min 5 and max 3 on a new observation add this message. Min 3
                        ' and max 3 pass.
                        If Anzahl.AnzahlMin > Anzahl.AnzahlMax Then
                            If Beobachtung_IsNew Then
                                Errors.Add("Bitte geben Sie für die minimale Anzahl einen kleineren Wert als für die maximale Anzahl an.")
                                blnReturn = False
                            End If
                        End If
                    End If
                Case Else
                    If Anzahl.AnzahlMin IsNot Nothing Then
                        If Not _App.NetObjects.Functions.IsNegativNachweis(IDWert(Werttext(txtArt))) And Not _App.NetObjects.Functions.IsNichtKartiert(IDWert(Werttext(txtArt))) Then
                            ' A zero count is refused only for ordinary species, because
                            ' Negativnachweis and Nicht kartiert entries may carry 0. Example: new
                            ' observation, Genauigkeit not Genau, min 0 and a regular species adds
                            ' the message pointing to Negativnachweis.
                            If Anzahl.AnzahlMin = 0 Then
                                If Beobachtung_IsNew Then
                                    Errors.Add("Bitte geben Sie eine Anzahl > 0 an." & vbNewLine & _
                                               "Hinweis: Für nicht nachgewiesene Arten erfassen Sie bitte einen Negativnachweis.")
                                    blnReturn = False
                                End If
                            End If
                        End If
                    End If
            End Select

        End If

        ' Unlike the count checks above, this required check also applies to existing
        ' observations. OrElse stops evaluation on non-numeric species text before the CInt
        ' conversions, and such text counts as an ordinary species, so a missing count is
        ' reported.
        If itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always AndAlso Optionen.RequiredFields.Anzahl AndAlso Not Exclude_RequiredFields_Anzahl Then
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werttext(txtArt)) OrElse (Not _App.NetObjects.Functions.IsNegativNachweis(CInt(Werttext(txtArt))) AndAlso Not _App.NetObjects.Functions.IsNichtKartiert(CInt(Werttext(txtArt)))) Then
                If Anzahl.AnzahlMin Is Nothing Then
                    Errors.Add("Bitte geben Sie eine Anzahl an.")
                    blnReturn = False
                End If
            End If
        End If

        ' The Bestimmer counts as missing when the entered text compares equal to the empty GUID.
        ' It is an error for a record without GUID_Daten, or for one that already has a stored
        ' Bestimmer; an existing record that never had one may be stored without it.
        If (itemBestimmer.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always) And Optionen.RequiredFields.Bestimmer Then
            Dim strGUID_Bestimmer As String = Werttext(txtBestimmer).Trim
            Dim g As Guid = Guid.Empty
            If Standard.Components.clsGlobalFunctions.GUID_Equal(strGUID_Bestimmer, g.ToString) And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.GUID_Bestimmer <> "") Then
                Errors.Add("Bitte geben Sie einen Bestimmer an.")
                blnReturn = False
            End If
        End If

        ' Same pattern here and for Einheit, Nachweistyp, Verhalten, Qualitaet and Reproduktion.
        ' The error needs all of these: the item is shown, it is required and not excluded, the
        ' species is ordinary, the editor is blank or "0", and the record is new or the entry
        ' differs from the stored ID.
        If itemAnzahlGenauigkeit.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always And Optionen.RequiredFields.GenauigkeitAnzahl And Not Exclude_RequiredFields_GenauigkeitAnzahl Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(IDWert(Werttext(txtArt))) And Not _App.NetObjects.Functions.IsNichtKartiert(IDWert(Werttext(txtArt))) And (Werttext(txtAnzahlGenauigkeit).Trim = "" Or Werttext(txtAnzahlGenauigkeit).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_GenauigkeitAnzahl <> IDWert(Werttext(txtAnzahlGenauigkeit))) Then
                Errors.Add("Bitte geben Sie eine Genauigkeit für das Feld Anzahl an.")
                blnReturn = False
            End If
        End If

        If itemEinheit.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always And Optionen.RequiredFields.Einheit And Not Exclude_RequiredFields_Einheit Then
            ' Example: an existing record with ID_Einheit 0 and a blank editor gives IDWert 0,
            ' which equals the stored value, so there is no error. The same record with ID_Einheit
            ' 4 cleared to blank gives 0 ≠ 4, so the message is added.
            If Not _App.NetObjects.Functions.IsNegativNachweis(IDWert(Werttext(txtArt))) And Not _App.NetObjects.Functions.IsNichtKartiert(IDWert(Werttext(txtArt))) And (Werttext(txtEinheit).Trim = "" Or Werttext(txtEinheit).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Einheit <> IDWert(Werttext(txtEinheit))) Then
                Errors.Add("Bitte geben Sie eine Einheit an.")
                blnReturn = False
            End If
        End If

        ' Nachweistyp, Verhalten, Qualitaet and Reproduktion have no Exclude parameter. They are
        ' checked whenever they are shown and required.
        If itemNachweistyp.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always And Optionen.RequiredFields.Nachweistyp Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(IDWert(Werttext(txtArt))) And Not _App.NetObjects.Functions.IsNichtKartiert(IDWert(Werttext(txtArt))) And (Werttext(txtNachweistyp).Trim = "" Or Werttext(txtNachweistyp).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Nachweistyp <> IDWert(Werttext(txtNachweistyp))) Then
                Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                blnReturn = False
            End If
        End If

        If itemVerhalten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always And Optionen.RequiredFields.Verhalten Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(IDWert(Werttext(txtArt))) And Not _App.NetObjects.Functions.IsNichtKartiert(IDWert(Werttext(txtArt))) And (Werttext(txtVerhalten).Trim = "" Or Werttext(txtVerhalten).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Verhalten <> IDWert(Werttext(txtVerhalten))) Then
                Errors.Add("Bitte geben Sie ein Verhalten an.")
                blnReturn = False
            End If
        End If

        If itemQualitaet.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always And Optionen.RequiredFields.Qualitaet Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(IDWert(Werttext(txtArt))) And Not _App.NetObjects.Functions.IsNichtKartiert(IDWert(Werttext(txtArt))) And (Werttext(txtQualitaet).Trim = "" Or Werttext(txtQualitaet).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Qualitaet <> IDWert(Werttext(txtQualitaet))) Then
                Errors.Add("Bitte geben Sie eine Qualität an.")
                blnReturn = False
            End If
        End If

        If itemReproduktion.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always And Optionen.RequiredFields.Reproduktion Then
            If Not _App.NetObjects.Functions.IsNegativNachweis(IDWert(Werttext(txtArt))) And Not _App.NetObjects.Functions.IsNichtKartiert(IDWert(Werttext(txtArt))) And (Werttext(txtReproduktion).Trim = "" Or Werttext(txtReproduktion).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Reproduktion <> IDWert(Werttext(txtReproduktion))) Then
                Errors.Add("Bitte geben Sie eine Reproduktion an.")
                blnReturn = False
            End If
        End If

        ' True only if no check above set the flag. Errors may still contain entries from the
        ' caller's list.
        Return blnReturn

    End Function

    ' A blank or non-numeric entry counts as ID 0.
    Private Function IDWert(ByVal strWert As String) As Integer
        ' Lets CanStore compare editor text with stored IDs and pass it to the special-species
        ' checks without converting non-numeric text.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(strWert) Then Return CInt(strWert)
        Return 0
    End Function

#End Region

End Class
End Namespace
