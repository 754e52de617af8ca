' Binds an observation object (_Beobachtung) to the species-detail editors of this user control
' and lays those editors out according to the configured options. RefreshData copies the object's
' values into the editors, and WriteDataToBeobachtung copies them back. ClearForm detaches every
' lookup table and blanks the editors. RefreshDesign shows or hides the layout items in pairs
' inside one layout update and then refreshes the required-field marks, while RefreshEnabled and
' RefreshBackColors set read-only state and preserve-field borders. The design, enabled and colour
' methods do nothing until _App is set, and both data methods do nothing when _Beobachtung is
' Nothing.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Namespace DevEx
Partial Public Class Beobachtung_Art
    Inherits ctlBase

    ''' <summary>
    ''' Fills each combo only when its layout item can be shown or the observation is new, using the
    ''' same option checks as RefreshDesign. Editors that are skipped keep whatever they held
    ''' before.
    ''' </summary>
    Public Sub RefreshData()

        ' This flag is reused below for three different conditions: bat species, substrate
        ' condition and cover degree.
        Dim fBeoAlochthonie As Boolean = False
        ' This flag is reused for both the substrate and the host-tree visibility.
        Dim fIsSubStrat As Boolean = False
        'Datenanzeige der Daten in Beobachtung (_Beobachtung) zuweisen oder z.B. Datagrids füllen

        If _Beobachtung Is Nothing Then Exit Sub

        ' For dummy, negative-record and not-mapped species, CheckComboArtExtended also receives
        ' the extra detail or ID. At most one of these three branches is expected to apply, but
        ' each is tested on its own.
        Me.CheckCombo(txtArt, _Beobachtung.ID_Art)
        If _Beobachtung.IsDummyArt Then Me.CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.Detail_DummyArt)
        If _Beobachtung.IsNegativnachweis Then Me.CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_Negativnachweis)
        If _Beobachtung.IsNichtKartiert Then Me.CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_NichtKartiert)
        Me.CheckCombo(txtNachweistyp, _Beobachtung.ID_Nachweistyp)
        Me.CheckCombo(txtAlter, _Beobachtung.ID_Alter)
        Me.CheckCombo(txtVerhalten, _Beobachtung.ID_Verhalten)
        Me.CheckCombo(txtReproduktion, _Beobachtung.ID_Reproduktion)
        fBeoAlochthonie = False
		' The species combo must hold a number before IsFledermaus is asked. An empty or text
		' value leaves the bat flag False.
		If clsGlobalFunctions.IsNumber(txtArt.Value) Then
			fBeoAlochthonie = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsFledermaus(CInt(txtArt.Value), _App)
		End If
        ' AndAlso binds tighter than Or, so this reads (bat AndAlso allochthony option) Or new
        ' observation. A new observation always fills the shelter combo, whatever the species.
        If fBeoAlochthonie AndAlso Optionen.ViewControlSettings.IsAllochthonie Or _IsNeueBeobachtung Then
            Me.CheckCombo(txtQuartier, _Beobachtung.ID_Quartiertyp)
        End If
        ' Unit is filled when it is shown, when it is required, or for a new observation. This
        ' mirrors the visibility rule in RefreshDesign.
        If Optionen.ViewControlSettings.IsEinheit Or Optionen.RequiredFields.Einheit Or _IsNeueBeobachtung Then
            Me.CheckCombo(txtEinheit, _Beobachtung.ID_Einheit)
        End If
        If Me.IsShowNachweissicherheit Then Me.CheckCombo(txtNachweissicherheit, _Beobachtung.ID_Nachweissicherheit)
        ' Substrate and substrate condition exist only for plants and fungi. For every other
        ' category both flags are forced to False.
        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                fIsSubStrat = Optionen.ViewControlSettings.IsSubstrat
                fBeoAlochthonie = Optionen.ViewControlSettings.IsSubstratzustand
            Case Else
                fIsSubStrat = False
                fBeoAlochthonie = False
        End Select
        ' For a new observation the substrate combo is filled even when it is hidden. Substrate
        ' condition gets no such exception.
        If fIsSubStrat Or _IsNeueBeobachtung Then
            Me.CheckCombo(txtSubstrat, _Beobachtung.ID_Substrat)
        End If
		If fBeoAlochthonie Then
			Me.CheckCombo(txtSubstratzustand, _Beobachtung.ID_Substratzustand)
		End If
        ' The same two flags now stand for host tree and cover degree. For a new observation only
        ' cover degree is filled regardless of visibility.
        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                fIsSubStrat = Optionen.ViewControlSettings.IsTraegerbaum
                fBeoAlochthonie = Optionen.ViewControlSettings.IsDeckungsgrad
            Case Else
                fIsSubStrat = False
                fBeoAlochthonie = False
        End Select
        If fIsSubStrat Then
            Me.CheckCombo(txtTraegerbaum, _Beobachtung.ID_Traegerbaum)
        End If
        If fBeoAlochthonie Or _IsNeueBeobachtung Then
            Me.CheckCombo(txtDeckungsgrad, _Beobachtung.ID_Deckungsgrad)
        End If
        If Optionen.ViewControlSettings.IsQualitaet Or Optionen.RequiredFields.Qualitaet Or _IsNeueBeobachtung Then
            Me.CheckCombo(txtQualitaet, _Beobachtung.ID_Qualitaet)
        End If

        ' The Allochthonie list must be filled before its value is set, so that the entries "1"
        ' and "2" exist to select.
        Me.AllochthonieListeFuellen()

        ' Maps the Boolean onto list values: True selects "1" and False selects "2".
        ' WriteDataToBeobachtung reverses this by comparing against "1".
        txtAllochthonie.Value = If(_Beobachtung.Allochthonie, CStr(1), CStr(2))
        ' The count control receives minimum, maximum and accuracy together. The accuracy combo is
        ' then set separately.
        Me.CheckAnzahl(_Beobachtung.AnzahlMin, _Beobachtung.AnzahlMax, _Beobachtung.ID_GenauigkeitAnzahl)
        Me.CheckCombo(txtGenauigkeitAnzahl, _Beobachtung.ID_GenauigkeitAnzahl)
        Select Case _Beobachtung.ID_Kategorie
            ' Plants and fungi reuse the male/female count boxes for flowering and non-flowering
            ' counts. Both boxes are blanked first, so a Nothing in the nullable field shows as
            ' empty rather than the previous record's number.
            Case eKategorie.Pflanzen, eKategorie.Pilze 'AnzahlBluehend|NichtBluehend
                txtAnzahlMaennlich.Value = ""
                txtAnzahlWeiblich.Value = ""
                If _Beobachtung.AnzahlBluehend.HasValue Then
                    txtAnzahlMaennlich.Value = _Beobachtung.AnzahlBluehend.Value
                End If
                If _Beobachtung.AnzahlNichtBluehend.HasValue Then
                    txtAnzahlWeiblich.Value = _Beobachtung.AnzahlNichtBluehend.Value
                End If
            Case Else 'AnzahlMaennlich|Weiblich
                txtAnzahlMaennlich.Value = ""
                txtAnzahlWeiblich.Value = ""
                If _Beobachtung.AnzahlMaennlich.HasValue Then
                    txtAnzahlMaennlich.Value = _Beobachtung.AnzahlMaennlich.Value
                End If
                If _Beobachtung.AnzahlWeiblich.HasValue Then
                    txtAnzahlWeiblich.Value = _Beobachtung.AnzahlWeiblich.Value
                End If
        End Select

        txtDetails.Value = _Beobachtung.AnzahlDetails


    End Sub

    ''' <summary>
    ''' Returns False only when no observation is bound and True in every other case. No value is
    ''' rejected here, so callers get no validation from the result.
    ''' </summary>
    Public Function WriteDataToBeobachtung() As Boolean

        'hier werden ggf. vorhandene Checks durchgeführt und bei Bedarf wird True geliefert
        'nur wenn der Rückgabewert true ist, dürfen die Daten gespeichert werden
        'Hier werden die Daten aus dem User Control in das Beobachtungsobjekt (_Beobachtung)
        'auf Checks usw.. zurückgesprochen

        If _Beobachtung Is Nothing Then Return False

        ' ID_Art is written first. The dummy, negative-record and not-mapped flags are then read
        ' from the object after the new species ID has been assigned.
        With _Beobachtung
            If clsGlobalFunctions.IsNumber(txtArt.Value) Then
                .ID_Art = CInt(txtArt.Value)
            Else
                .ID_Art = 0
            End If
            ' For a dummy species the free text in the extended editor is stored through
            ' Add_DummyArt. Otherwise the dummy detail is reset, so switching away from a dummy
            ' species does not leave stale text behind.
            If .IsDummyArt Then
                .Add_DummyArt(.ID_Kategorie, CStr(txtArtExtended.Value))
            Else
                .Reset_Detail_DummyArt()
            End If
            If .IsNegativnachweis Then
                ' An empty or non-numeric value in txtArtExtended is stored as 0.
                .Set_Negativnachweis(.ID_Kategorie, If(clsGlobalFunctions.IsNumber(txtArtExtended.Value), CInt(txtArtExtended.Value), 0))
            Else
                ' Clearing these IDs when the flag is off keeps the object from carrying an extra
                ' ID left over from an earlier species choice.
                .ID_Art_Negativnachweis = 0
            End If
            If .IsNichtKartiert Then
                .Set_NichtKartiert(.ID_Kategorie, If(clsGlobalFunctions.IsNumber(txtArtExtended.Value), CInt(txtArtExtended.Value), 0))
            Else
                .ID_Art_NichtKartiert = 0
            End If
            ' A combo is written back only when it is visible and holds a number. Hidden or empty
            ' combos leave the object's existing value untouched rather than resetting it to 0.
            If txtNachweistyp.Visible Then If clsGlobalFunctions.IsNumber(txtNachweistyp.Value) Then .ID_Nachweistyp = CInt(txtNachweistyp.Value)
            If txtAlter.Visible Then If clsGlobalFunctions.IsNumber(txtAlter.Value) Then .ID_Alter = CInt(txtAlter.Value)
            If txtVerhalten.Visible Then If clsGlobalFunctions.IsNumber(txtVerhalten.Value) Then .ID_Verhalten = CInt(txtVerhalten.Value)
            If txtQualitaet.Visible Then If clsGlobalFunctions.IsNumber(txtQualitaet.Value) Then .ID_Qualitaet = CInt(txtQualitaet.Value)
            If txtReproduktion.Visible Then If clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then .ID_Reproduktion = CInt(txtReproduktion.Value)
            If txtQuartier.Visible Then If clsGlobalFunctions.IsNumber(txtQuartier.Value) Then .ID_Quartiertyp = CInt(txtQuartier.Value)
            If txtSubstrat.Visible Then If clsGlobalFunctions.IsNumber(txtSubstrat.Value) Then .ID_Substrat = CInt(txtSubstrat.Value)
            If txtSubstratzustand.Visible Then If clsGlobalFunctions.IsNumber(txtSubstratzustand.Value) Then .ID_Substratzustand = CInt(txtSubstratzustand.Value)
            If txtTraegerbaum.Visible Then If clsGlobalFunctions.IsNumber(txtTraegerbaum.Value) Then .ID_Traegerbaum = CInt(txtTraegerbaum.Value)
            If txtDeckungsgrad.Visible Then If clsGlobalFunctions.IsNumber(txtDeckungsgrad.Value) Then .ID_Deckungsgrad = CInt(txtDeckungsgrad.Value)
            ' Only the list value "1" yields True. "2", an empty value or any other value yields
            ' False.
            .Allochthonie = CStr(txtAllochthonie.Value) = CStr(1)

            ' Minimum and maximum come straight from the Anzahl control, without a visibility or
            ' number check.
            .AnzahlMin = Me.Anzahl.AnzahlMin
            .AnzahlMax = Me.Anzahl.AnzahlMax

            If txtGenauigkeitAnzahl.Visible Then If clsGlobalFunctions.IsNumber(txtGenauigkeitAnzahl.Value) Then .ID_GenauigkeitAnzahl = CInt(txtGenauigkeitAnzahl.Value)
            If txtNachweissicherheit.Visible Then If clsGlobalFunctions.IsNumber(txtNachweissicherheit.Value) Then .ID_Nachweissicherheit = CInt(txtNachweissicherheit.Value)
            If txtEinheit.Visible Then If clsGlobalFunctions.IsNumber(txtEinheit.Value) Then .ID_Einheit = CInt(txtEinheit.Value)
            ' Unlike the combos above, the count boxes overwrite the object every time: a
            ' non-numeric entry clears the nullable field to Nothing. For example, an empty
            ' "Anzahl blühend" box for a plant stores AnzahlBluehend = Nothing.
            Select Case _Beobachtung.ID_Kategorie 'AnzahlBluehend|NichtBluehend
                Case eKategorie.Pflanzen, eKategorie.Pilze 'AnzahlBluehend|NichtBluehend
                    If clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlBluehend = CInt(txtAnzahlMaennlich.Value) Else .AnzahlBluehend = Nothing
                    If clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlNichtBluehend = CInt(txtAnzahlWeiblich.Value) Else .AnzahlNichtBluehend = Nothing
                Case Else 'AnzahlMaennlich|Weiblich
                    If clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value) Else .AnzahlMaennlich = Nothing
                    If clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value) Else .AnzahlWeiblich = Nothing
            End Select
            .AnzahlDetails = txtDetails.Value
        End With
        Return True

    End Function

    ''' <summary>
    ''' Lookup tables are detached before the values are blanked. The Anzahl control itself is not
    ''' touched here.
    ''' </summary>
    Public Sub ClearForm()
        ' Alle locuikup und ListSource-Eigenschaften auf NULL 
        txtArt.DataTable = Nothing
        txtArtExtended.DataTable = Nothing
        txtNachweistyp.DataTable = Nothing
        txtAlter.DataTable = Nothing
        txtVerhalten.DataTable = Nothing
        txtQualitaet.DataTable = Nothing
        txtReproduktion.DataTable = Nothing
        txtQuartier.DataTable = Nothing
        txtGenauigkeitAnzahl.DataTable = Nothing
        txtEinheit.DataTable = Nothing
        txtNachweissicherheit.DataTable = Nothing
        txtSubstrat.DataTable = Nothing
        txtSubstratzustand.DataTable = Nothing
        txtTraegerbaum.DataTable = Nothing
        txtDeckungsgrad.DataTable = Nothing
        txtArt.Value = ""
        txtArtExtended.Value = ""
        txtNachweistyp.Value = ""
        txtAlter.Value = ""
        txtVerhalten.Value = ""
        txtQualitaet.Value = ""
        txtReproduktion.Value = ""
        txtSubstrat.Value = ""
        txtSubstratzustand.Value = ""
        txtDeckungsgrad.Value = ""
        txtTraegerbaum.Value = ""
        txtQuartier.Value = ""
        txtGenauigkeitAnzahl.Value = ""
        txtEinheit.Value = ""
        txtNachweissicherheit.Value = ""

        ' The Allochthonie list is refilled rather than detached. It is then set to "2", which
        ' WriteDataToBeobachtung reads as False.
        AllochthonieListeFuellen()
        txtAllochthonie.Value = CStr(2)


        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""

        txtDetails.Value = ""

    End Sub


    ''' <summary>
    ''' Every visibility change runs between LayoutMain.BeginUpdate and EndUpdate, and between
    ''' Zeilenlayout.Beginne and Abschluss. Each item's visibility is set before its pair is handed
    ''' to SetzeZeile.
    ''' </summary>
    Public Sub RefreshDesign()
		'nur wenn die Variable _App besitzt also fertig ist
		'darf die das Design überprüft werden

		If _App Is Nothing Then Return

		' ApplyLayoutZeilen runs before Zeilenlayout.Beginne, inside the same layout update.
		LayoutMain.BeginUpdate()
        '-------------------------------------------------
        Me.ApplyLayoutZeilen()
        Zeilenlayout.Beginne()

        ' Test ob iD_Art und Art dem ID_TYPi (Z. B. Negativnachweis) in der Klasse clsArten entspricht.
        ' Zeige den weiteren Detailbereich an. 
        Dim fSichtbar As Boolean = False
		' fID_Art stays 0 when the species combo is not numeric, and the extended item stays
		' hidden.
		Dim fID_Art As Integer
        If clsGlobalFunctions.IsNumber(txtArt.Value) Then
            fID_Art = CInt(txtArt.Value)
            ' The extended species item is shown when the species ID is any of the three special
            ' kinds: negative record, not mapped, or dummy.
            fSichtbar = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNegativnachweis(fID_Art) Or NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNichtKartiert(fID_Art) Or NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsDummyArt(fID_Art)
        End If
        Me.itemArtExtended.Visibility = Me.Sichtbarkeit(fSichtbar)
        SetzeZeile(Me.itemArt, Me.itemArtExtended)

        fSichtbar = False
        ' Age is shown for birds and amphibians/reptiles according to the option. For mammals it
        ' is shown only for bats whose observation has ID_AddIn 13. Every other category, or an
        ' unbound observation, hides it.
        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Voegel, eKategorie.Amphibien_Reptilien
                    fSichtbar = Optionen.ViewControlSettings.IsAlter
                Case eKategorie.Saeugetiere
                    If clsGlobalFunctions.IsNumber(txtArt.Value) Then
						fID_Art = CInt(txtArt.Value)
						If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsFledermaus(fID_Art, _App) Then
                            'Alter bei Fledermäusen muss nur angezeigt werden, wenn es Fledermaus-Viewer auch nutzen muss (also der letzte Viewer ist)
                            If _Beobachtung.ID_AddIn = 13 Then
                                fSichtbar = Optionen.ViewControlSettings.IsAlter
                            End If
                        End If
                    End If
            End Select
        End If
        Me.itemAlter.Visibility = Me.Sichtbarkeit(fSichtbar)
        SetzeZeile(Me.itemNachweistyp, Me.itemAlter)

        ' A required field is always shown, even when its view option is off.
        fSichtbar = Optionen.ViewControlSettings.IsQualitaet
        If Optionen.RequiredFields.Qualitaet Then fSichtbar = True
        Me.itemQualitaet.Visibility = Me.Sichtbarkeit(fSichtbar)
        SetzeZeile(Me.itemVerhalten, Me.itemQualitaet)

        fSichtbar = False
		' The allochthony option controls one of two items. For a bat, Quartier takes the slot
		' beside Reproduktion and Allochthonie is hidden. For any other species, Allochthonie
		' takes that slot and Quartier is hidden.
		If clsGlobalFunctions.IsNumber(txtArt.Value) Then
			fSichtbar = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsFledermaus(CInt(txtArt.Value), _App)
		End If
        If fSichtbar Then
            Me.itemAllochthonie.Visibility = Me.Sichtbarkeit(False)
            Me.itemQuartier.Visibility = Me.Sichtbarkeit(Optionen.ViewControlSettings.IsAllochthonie)
            SetzeZeile(Me.itemReproduktion, Me.itemQuartier)
        Else
            Me.itemQuartier.Visibility = Me.Sichtbarkeit(False)
            Me.itemAllochthonie.Visibility = Me.Sichtbarkeit(Optionen.ViewControlSettings.IsAllochthonie)
            SetzeZeile(Me.itemReproduktion, Me.itemAllochthonie)
        End If

        Dim fIsSubStrat As Boolean
        Dim fBeoAlochthonie As Boolean
        ' The same category test as in RefreshData. Here it uses the control's ID_Kategorie,
        ' whereas the count labels further down use _Beobachtung.ID_Kategorie.
        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                fIsSubStrat = Optionen.ViewControlSettings.IsSubstrat
                fBeoAlochthonie = Optionen.ViewControlSettings.IsSubstratzustand
            Case Else
                fIsSubStrat = False
                fBeoAlochthonie = False
        End Select
        Me.itemSubstrat.Visibility = Me.Sichtbarkeit(fIsSubStrat)
        Me.itemSubstratzustand.Visibility = Me.Sichtbarkeit(fBeoAlochthonie)
        SetzeZeile(Me.itemSubstrat, Me.itemSubstratzustand)

        Select Case ID_Kategorie
            Case eKategorie.Pflanzen, eKategorie.Pilze
                fIsSubStrat = Optionen.ViewControlSettings.IsTraegerbaum
                fBeoAlochthonie = Optionen.ViewControlSettings.IsDeckungsgrad
            Case Else
                fIsSubStrat = False
                fBeoAlochthonie = False
        End Select
        Me.itemTraegerbaum.Visibility = Me.Sichtbarkeit(fIsSubStrat)
        Me.itemDeckungsgrad.Visibility = Me.Sichtbarkeit(fBeoAlochthonie)
        SetzeZeile(Me.itemTraegerbaum, Me.itemDeckungsgrad)


        ' Accuracy and count have no visibility rule of their own here. They are only placed
        ' together on one row.
        SetzeZeile(Me.itemGenauigkeitAnzahl, Me.itemAnzahl)

        fSichtbar = Optionen.ViewControlSettings.IsEinheit
        If Optionen.RequiredFields.Einheit Then fSichtbar = True
        ' fBeoAlochthonie is reused here to mean "show Nachweissicherheit".
        fBeoAlochthonie = Me.IsShowNachweissicherheit
        Me.itemEinheit.Visibility = Me.Sichtbarkeit(fSichtbar)
        Me.itemNachweissicherheit.Visibility = Me.Sichtbarkeit(fBeoAlochthonie)
        SetzeZeile(Me.itemEinheit, Me.itemNachweissicherheit)

        'Änderung V 5.3.1
        fSichtbar = True
        'Alles was in txtAnzahlMaennlich|Weiblich steht ist fixer erster Inhalt
        'Lediglich die Beschreibung wird je nach Kategorie angepasst
        '-----------------------------------------------
        '1. Amphibie|Vogel|Saeuger|Fledermaus: Männlich/Weiblich.
        '2. Floristik: blühende|nicht blühende Pflanzen
        If _Beobachtung IsNot Nothing Then
            ' The count boxes keep their bound fields, and only the captions and the option that
            ' controls them change with the category. If no observation is bound, both items stay
            ' visible and keep their current captions.
            Select Case _Beobachtung.ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Pilze
                    fSichtbar = Optionen.ViewControlSettings.IsAnzahlBluehend
                    Me.itemAnzahlMaennlich.Text = "Anzahl blühend"
                    Me.itemAnzahlWeiblich.Text = "Anzahl nicht blühend"
                Case Else
                    fSichtbar = Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich
                    Me.itemAnzahlMaennlich.Text = "Anzahl männlich"
                    Me.itemAnzahlWeiblich.Text = "Anzahl weiblich"
            End Select
        End If
        Me.itemAnzahlMaennlich.Visibility = Me.Sichtbarkeit(fSichtbar)
        Me.itemAnzahlWeiblich.Visibility = Me.Sichtbarkeit(fSichtbar)
        SetzeZeile(Me.itemAnzahlMaennlich, Me.itemAnzahlWeiblich)

        Me.itemDetails.Visibility = Me.Sichtbarkeit(Optionen.ViewControlSettings.IsAnzahlDetails)
        ' Passing Nothing puts Details alone on its row.
        SetzeZeile(Me.itemDetails, Nothing)

        Zeilenlayout.Abschluss()

        '-------------------------------------------------
        Me.RefreshPflichtfelder()
        ' Required-field marks are refreshed inside the update bracket, so they are applied before
        ' the layout is redrawn.
        LayoutMain.EndUpdate()

        ' The content height is reported only after EndUpdate, once the final visibility is in
        ' effect.
        MyBase.MeldeInhaltshoehe()
    End Sub

    Public Sub RefreshPflichtfelder()
		'nur wenn die Variable _App besitzt also fertig ist
		'darf die das Design überprüft werden

		If _App Is Nothing Then Return

        ' When marking is disabled, every call below receives False, which clears any existing
        ' marks.
        Dim fMarkieren As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
        With Optionen.RequiredFields
            ' The species is marked whenever marking is on, without consulting RequiredFields.
            ' Every other control also needs its own required flag.
            Pflichtfelder.Kennzeichnen(Me.txtArt, fMarkieren)
            Pflichtfelder.Kennzeichnen(Me.txtNachweistyp, fMarkieren AndAlso .Nachweistyp)
            Pflichtfelder.Kennzeichnen(Me.txtVerhalten, fMarkieren AndAlso .Verhalten)
            Pflichtfelder.Kennzeichnen(Me.txtQualitaet, fMarkieren AndAlso .Qualitaet)
            Pflichtfelder.Kennzeichnen(Me.txtReproduktion, fMarkieren AndAlso .Reproduktion)
            Pflichtfelder.Kennzeichnen(Me.Anzahl, fMarkieren AndAlso .Anzahl)
            Pflichtfelder.Kennzeichnen(Me.txtGenauigkeitAnzahl, fMarkieren AndAlso .GenauigkeitAnzahl)
            Pflichtfelder.Kennzeichnen(Me.txtEinheit, fMarkieren AndAlso .Einheit)
        End With
    End Sub

    'Helfer
    Private Sub SetzeZeile(ByVal oLinks As LayoutControlItem, ByVal oRechts As LayoutControlItem)
        'Ausgelagert wegen dem BeginUpdate- und EndUpdate-Geplänkel
        Zeilenlayout.Zeile(oLinks, oRechts)
    End Sub

    ''' <summary>
    ''' Maps True to Always and False to Never. No other LayoutVisibility value is ever produced.
    ''' </summary>
    Private Function Sichtbarkeit(ByVal bSichtbar As Boolean) As LayoutVisibility
        If bSichtbar Then
            Return LayoutVisibility.Always
        Else
            Return LayoutVisibility.Never
        End If
    End Function

    ''' <summary>
    ''' Every editor follows the single edit permission _CanEditBeobachtung.
    ''' </summary>
    Public Sub RefreshEnabled()
		'nur wenn die Variable _App besitzt also fertig ist
		'darf RefreshEnabled überprüft werden
		If _App Is Nothing Then Return
        'hier werden i.d.R. die Control Enabled Eigenschaften eingestellt
        'ausserdem kann das RefreshHearderButtons aufgerufen werden
        '----------------------------------------------------------------
        Me.txtArt.IsReadOnly = Not _CanEditBeobachtung
        Me.txtArtExtended.IsReadOnly = Not _CanEditBeobachtung
        Me.txtNachweistyp.IsReadOnly = Not _CanEditBeobachtung
        Me.txtAlter.IsReadOnly = Not _CanEditBeobachtung
        Me.txtVerhalten.IsReadOnly = Not _CanEditBeobachtung
        Me.txtQualitaet.IsReadOnly = Not _CanEditBeobachtung
        Me.txtReproduktion.IsReadOnly = Not _CanEditBeobachtung


        Me.txtSubstrat.IsReadOnly = Not _CanEditBeobachtung
        Me.txtSubstratzustand.IsReadOnly = Not _CanEditBeobachtung
        Me.txtDeckungsgrad.IsReadOnly = Not _CanEditBeobachtung
        Me.txtTraegerbaum.IsReadOnly = Not _CanEditBeobachtung
        Me.txtQuartier.IsReadOnly = Not _CanEditBeobachtung
        Me.txtAllochthonie.IsReadOnly = Not _CanEditBeobachtung
        Me.Anzahl.IsReadOnly = Not _CanEditBeobachtung
        Me.txtGenauigkeitAnzahl.IsReadOnly = Not _CanEditBeobachtung
        Me.txtEinheit.IsReadOnly = Not _CanEditBeobachtung
        Me.txtNachweissicherheit.IsReadOnly = Not _CanEditBeobachtung

        Me.txtAnzahlMaennlich.IsReadOnly = Not _CanEditBeobachtung
        Me.txtAnzahlWeiblich.IsReadOnly = Not _CanEditBeobachtung
        Me.txtDetails.IsReadOnly = Not _CanEditBeobachtung

        ' The count button depends only on whether the observation is new, not on edit permission.
        ' A read-only new observation therefore still has an enabled button.
        Me.Anzahl.IsButtonEnabled = _IsNeueBeobachtung

        ' Header buttons are refreshed last, after the read-only states are set.
        Me.RefreshHeaderButtons()

    End Sub
	''' <summary>
	''' Fields that carry over into new records get the configured preserve colour as a text border.
	''' All other fields have their border reset.
	''' </summary>
	Public Sub RefreshBackColors()
		'nur wenn die Variable _App besitzt also fertig ist
		'darf RefreshBackColors überprüft werden
		If _App Is Nothing Then Return

		' The colour is read once and shared by every field that is preserved.
		Dim oFarbe As Color = _App.System.EingabePreserveFieldColor

		' Species and extended species share one preserve option, so both get the border or
		' neither does.
		If Optionen.NewDataPreserveFields.IsPreserveArt Then
			Me.txtArt.TextBorderColor = oFarbe
			Me.txtArtExtended.TextBorderColor = oFarbe
		Else
			Me.txtArt.TextBorderColor = Nothing
			Me.txtArtExtended.TextBorderColor = Nothing
		End If
		Me.txtNachweistyp.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveNachweistyp, oFarbe)
		Me.txtVerhalten.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveVerhalten, oFarbe)
		Me.txtReproduktion.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveReproduktion, oFarbe)
		Me.txtEinheit.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveEinheit, oFarbe)
		Me.txtSubstrat.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveSubstrat, oFarbe)
		Me.txtSubstratzustand.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveSubstratzustand, oFarbe)
		Me.txtTraegerbaum.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveTraegerbaum, oFarbe)
		Me.txtDeckungsgrad.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveDeckungsgrad, oFarbe)
		Me.txtQuartier.TextBorderColor = Rahmenfarbe(Optionen.NewDataPreserveFields.IsPreserveQuartiertyp, oFarbe)
		' Count accuracy and the count control likewise share the single IsPreserveAnzahl option.
		If Optionen.NewDataPreserveFields.IsPreserveAnzahl Then
			Me.txtGenauigkeitAnzahl.TextBorderColor = oFarbe
			Me.Anzahl.TextBorderColor = oFarbe
		Else
			Me.txtGenauigkeitAnzahl.TextBorderColor = Nothing
			Me.Anzahl.TextBorderColor = Nothing
		End If
	End Sub
	''' <summary>
	''' Returns the given colour when the field is preserved, otherwise an empty Color?. Assigning
	''' that empty value removes a previously set border.
	''' </summary>
	Private Function Rahmenfarbe(ByVal bBleibtErhalten As Boolean, ByVal oFarbe As Color) As Color?
		If bBleibtErhalten Then
			Return oFarbe
		Else
			Return Nothing
		End If
	End Function


End Class
End Namespace
