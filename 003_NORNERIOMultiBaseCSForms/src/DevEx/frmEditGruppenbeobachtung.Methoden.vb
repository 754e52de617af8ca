' Supplies the helper methods of a form for editing a group observation: a species search through
' a cached dialog, reloading of shared combo datasets, header buttons on the Root layout group,
' read-only state and header caption, and the table row layout. SearchArt takes the search form
' from _App.Objects, writes the chosen species into txtArt and then refreshes the extended
' species, required fields and design. Kopfschaltflaechen_Init creates the header buttons once.
' RefreshEnabled later shows, hides and checks them through KopfknopfSetzen, whose
' _SetzeKopfknoepfe flag keeps these changes out of the toggle handler. RefreshEnabled reads
' _cmdLock and _cmdArtSearch directly, so Kopfschaltflaechen_Init must run before it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
Partial Public Class frmEditGruppenbeobachtung

    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Private Variablen"

#End Region

#Region "Formulare"

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Only a selection that differs from txtArt's current value counts as a change. If txtArt
    ''' holds "17" and the user picks 17 again, Init stays 0 and the method returns without touching
    ''' any field.
    ''' </summary>
    Private Sub SearchArt()
        Dim Init As Integer = 0
        Dim SelAusProj As Integer = 0
        Dim formArtSearch As UserControls.frmSearchArt

        ' An observation that may not be edited never opens the dialog.
        If CanEditBeobachtung = False Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' The search form is created once and kept in _App.Objects under eObjects.SearchArt, and
        ' later calls reuse that instance. For this reason every option below is set again on each
        ' call rather than left to constructor defaults.
        If _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) = False Then
            formArtSearch = New UserControls.frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, formArtSearch)
        End If
        formArtSearch = _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt)

        With formArtSearch
            .UseFilterArtentyp = True

            ' The search is fixed to the observation's category and locked, so the user cannot
            ' pick a species from another category.
            .Kategorie_Init = _Beobachtung.ID_Kategorie
            .Kategorie_Locked = True

            .Root_SystemCode = ""
            .Root_Gruppe = 0

            .Include_DummyArt = False
            .Include_Negativnachweis = False
            .Include_NichtKartiert = False

            ' Only for a new observation with a positive New_ID_Gruppe is the search narrowed to
            ' that group. Otherwise Root_Gruppe stays at the 0 set above.
            If Beobachtung_IsNew = True Then
                If New_ID_Gruppe > 0 Then .Root_Gruppe = New_ID_Gruppe
            End If

            .MultiSelect = False

            ' RefreshForm runs after all options are set, so the dialog opens with the current
            ' filter.
            .RefreshForm()
            Cursor.Current = Cursors.Default

            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
                ' The IDs are compared as text because Werttext returns the box value's string, or
                ' "" when the box is empty.
                If CStr(.Selected_ID_Art) <> Werttext(txtArt) Then
                    Init = .Selected_ID_Art
                End If
            End If
        End With

        Cursor.Current = Cursors.WaitCursor

        If Init = 0 Then Exit Sub

        ' CheckSelectedArt may return a different ID from the one picked. That returned ID
        ' replaces Init and is the one written to the form.
        SelAusProj = _App.NetObjects.Functions.CheckSelectedArt(_App, Init)
        If SelAusProj <> Init Then Init = SelAusProj

        ' The species is written first so that the extended species, the required fields and the
        ' design are refreshed against the new value. CheckComboArtExtended gets the new ID and an
        ' empty second argument.
        CheckCombo(txtArt, CStr(Init))

        CheckComboArtExtended(Init, "")

        RefreshPflichtfelder()
        RefreshDesign()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The ReLoad* methods refresh a shared dataset in _App.NetObjects.ComboBoxDatasets. The
    ''' RefreshCombo_* methods only run CheckCombo again with the box's own current value text, so
    ''' call them after a reload to reapply the displayed entry.
    ''' </summary>
    Public Sub ReLoadCombo_Sammlung()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
    End Sub

    Public Sub ReLoadCombo_Beobachter()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
    End Sub

    Public Sub RefreshCombo_Sammlung()
        CheckCombo(txtSammlung, Werttext(txtSammlung))
    End Sub

    Public Sub RefreshCombo_Beobachter()
        CheckCombo(txtBestimmer, Werttext(txtBestimmer))
    End Sub

    Public Sub RefreshCombo_Arten()
        CheckCombo(txtArt, Werttext(txtArt))
    End Sub

    ''' <summary>
    ''' Refreshes every combo dataset the form's fields use. The species list comes last and only
    ''' when an observation is loaded, because RefreshArten needs its category.
    ''' </summary>
    Public Sub ReLoadCombos()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.JaNein)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DummyArt)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Alter)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Einheit)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Substrat)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Substratzustand)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Verhalten)

        ' set aside: no species-detail presets list (ArtDetailsvorgaben) among the combo datasets of this version
        ' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.ArtDetailsvorgaben)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)

        If _Beobachtung IsNot Nothing Then _App.NetObjects.ComboBoxDatasets.RefreshArten(_Beobachtung.ID_Kategorie)

    End Sub

#Region "Schaltflächen"

    ''' <summary>
    ''' The _cmdLock check means a second call returns before anything is added. Otherwise header
    ''' buttons would be added twice and each handler would be attached again, so one click would
    ''' run twice.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()

        If _cmdLock IsNot Nothing Then Exit Sub

        ' Only the lock button is a toggle (CheckButton). The other three are plain buttons, and
        ' all four start hidden.
        _cmdLock = NeuerKopfknopf("Änderungsschutz", True)
        _cmdGotoAddIn = NeuerKopfknopf("Zur Erweiterung springen", False)
        _cmdArtSearch = NeuerKopfknopf("Art suchen", False)
        _cmdAllgemeinMenu = NeuerKopfknopf("Weitere Befehle", False)

        Root.CustomHeaderButtons.Add(_cmdLock)
        Root.CustomHeaderButtons.Add(_cmdGotoAddIn)
        Root.CustomHeaderButtons.Add(_cmdArtSearch)
        Root.CustomHeaderButtons.Add(_cmdAllgemeinMenu)

        ' Checked and Unchecked share one handler, so the lock toggles in either direction through
        ' the same path.
        AddHandler Root.CustomButtonClick, AddressOf Kopfschaltflaeche_Click
        AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Umschalten
        AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Umschalten

    End Sub

    ''' <summary>
    ''' Builds a hidden, image-only button. The text goes to Caption and ToolTip, but with
    ''' UseCaption False it appears only as the tooltip.
    ''' </summary>
    Private Function NeuerKopfknopf(Hinweis As String, Umschalter As Boolean) As GroupBoxButton

        NeuerKopfknopf = New GroupBoxButton

        With NeuerKopfknopf
            .Caption = Hinweis
            .ToolTip = Hinweis
            .UseCaption = False
            .UseImage = True
            .Visible = False
            If Umschalter = True Then .Style = ButtonStyle.CheckButton
        End With

    End Function

    ''' <summary>
    ''' The flag is set around the Visible and Checked assignments. Any CustomButtonChecked or
    ''' Unchecked event raised meanwhile is then ignored by Kopfschaltflaeche_Umschalten, so syncing
    ''' the button never calls AenderungsschutzUmschalten.
    ''' </summary>
    Private Sub KopfknopfSetzen(Knopf As GroupBoxButton, Sichtbar As Boolean, Gedrueckt As Boolean)
        If Knopf Is Nothing Then Exit Sub
        _SetzeKopfknoepfe = True
        Knopf.Visible = Sichtbar
        Knopf.Checked = Gedrueckt
        _SetzeKopfknoepfe = False
    End Sub

    ''' <summary>
    ''' Buttons are matched by reference through an IBaseButton cast. Only the menu and
    ''' species-search buttons are handled here, while the lock goes through the toggle events.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Click(sender As Object, e As BaseButtonEventArgs)

        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        If e.Button Is CType(_cmdAllgemeinMenu, IBaseButton) Then AnzeigemenueOeffnen() : Exit Sub
        If e.Button Is CType(_cmdArtSearch, IBaseButton) Then ArtSuchen() : Exit Sub

    End Sub

    Private Sub Kopfschaltflaeche_Umschalten(sender As Object, e As BaseButtonEventArgs)

        If _SetzeKopfknoepfe = True Then Exit Sub
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        If e.Button Is CType(_cmdLock, IBaseButton) Then AenderungsschutzUmschalten() : Exit Sub

    End Sub

#End Region

    ''' <summary>
    ''' Returns "" when Value is Nothing, and otherwise Value.ToString().
    ''' </summary>
    Private Shared Function Werttext(Feld As FilterTextBox) As String

        Return If(Feld.Value?.ToString(), "")

    End Function

    Private Shared Function Sichtbarkeit(Sichtbar As Boolean) As LayoutVisibility

        If Sichtbar = True Then Return LayoutVisibility.Always Else Return LayoutVisibility.Never

    End Function

    Private Sub KopfTitel(Titel As String)
        _Kopftitel = Titel
        KopfzeileSetzen()
    End Sub

    Private Sub KopfZusatz(Zusatz As String)
        _Kopfzusatz = Zusatz
        KopfzeileSetzen()
    End Sub

    ''' <summary>
    ''' With title "Beobachtung" and addition "ID_Daten: 5", the caption is "Beobachtung — ID_Daten:
    ''' 5". An addition that is blank or only whitespace gives the title alone. Both results pass
    ''' through Beschriftung.Wortgetreu.
    ''' </summary>
    Private Sub KopfzeileSetzen()

        If _Kopfzusatz.Trim = "" Then
            Root.Text = Beschriftung.Wortgetreu(_Kopftitel)
        Else
            Root.Text = Beschriftung.Wortgetreu(_Kopftitel + " — " + _Kopfzusatz)
        End If

    End Sub

    ''' <summary>
    ''' Every editor becomes read-only when CanEditBeobachtung is False. txtBemerkung is the one set
    ''' through Properties.ReadOnly instead of IsReadOnly.
    ''' </summary>
    Private Sub RefreshEnabled()

        txtBestimmer.IsReadOnly = CanEditBeobachtung = False
        txtSammlung.IsReadOnly = CanEditBeobachtung = False
        txtArt.IsReadOnly = CanEditBeobachtung = False
        txtArtExtended.IsReadOnly = CanEditBeobachtung = False
        txtNachweistyp.IsReadOnly = CanEditBeobachtung = False
        txtVerhalten.IsReadOnly = CanEditBeobachtung = False
        txtQualitaet.IsReadOnly = CanEditBeobachtung = False
        txtReproduktion.IsReadOnly = CanEditBeobachtung = False
        txtQuartier.IsReadOnly = CanEditBeobachtung = False
        txtAllochthonie.IsReadOnly = CanEditBeobachtung = False
        Anzahl.IsReadOnly = CanEditBeobachtung = False
        txtEinheit.IsReadOnly = CanEditBeobachtung = False
        txtNachweissicherheit.IsReadOnly = CanEditBeobachtung = False
        txtAnzahlMaennlich.IsReadOnly = CanEditBeobachtung = False
        txtAnzahlWeiblich.IsReadOnly = CanEditBeobachtung = False
        txtDetails.IsReadOnly = CanEditBeobachtung = False
        txtBemerkung.Properties.ReadOnly = CanEditBeobachtung = False
        txtAnzahlGenauigkeit.IsReadOnly = CanEditBeobachtung = False
        txtAlter.IsReadOnly = CanEditBeobachtung = False
        txtSubstrat.IsReadOnly = CanEditBeobachtung = False
        txtSubstratzustand.IsReadOnly = CanEditBeobachtung = False
        txtTraegerbaum.IsReadOnly = CanEditBeobachtung = False
        txtDeckungsgrad.IsReadOnly = CanEditBeobachtung = False

        ' The count button follows whether the observation is new, not the edit right.
        Anzahl.IsButtonEnabled = Beobachtung_IsNew = True

        _cmdArtSearch.Enabled = CanEditBeobachtung = True

        ' The header addition and lock button are reset first and then rebuilt. An empty
        ' GUID_Daten with a category shows "Neue Beobachtung". A saved record shows ID_Daten, and
        ' BatBase adds Ringnummer while Birdbase adds RingnummerText.
        KopfZusatz("")
        _cmdLock.Visible = False
        KopfknopfSetzen(_cmdLock, _cmdLock.Visible, False)

        If _Beobachtung IsNot Nothing Then
            If clsGlobalFunctions.GUID_Empty(GUID_Daten) = True Then
                If _Beobachtung.ID_Kategorie > 0 Then
                    KopfZusatz("Neue Beobachtung")
                End If
            Else
                If _Beobachtung.ID_Daten > 0 Then
                    Select Case _Beobachtung.ID_AddIn
                        Case BaseClasses.clsEnums.eAddInType.BatBase
                            KopfZusatz("ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.Ringnummer & "")
                        Case BaseClasses.clsEnums.eAddInType.Birdbase
                            KopfZusatz("ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.RingnummerText & "")
                        Case Else
                            KopfZusatz("ID_Daten: " & _Beobachtung.ID_Daten & "")
                    End Select
                End If
            End If
        End If

        ' The lock button is handled only for saved records, those with a non-empty GUID_Daten. A
        ' locked record always shows it checked, and the tooltip says whether this user may unlock
        ' it. "And" does not short-circuit, so HasRights is called even when AllowLockItems is
        ' False.
        If clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
            If IsLocked = True Then
                _cmdLock.Visible = True
                KopfknopfSetzen(_cmdLock, _cmdLock.Visible, True)
                If _App.UserRights.AllowLockItems = True And _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditLockStatus, "", "", "") = True Then
                    _cmdLock.ToolTip = "Änderungsschutz aktiv, hier klicken, um den Änderungsschutz auszuschalten"
                Else
                    _cmdLock.ToolTip = "Änderungsschutz aktiv"
                End If
            Else
                ' _cmdLock.Visible is still False from the reset above, so the button stays hidden
                ' unless the rights check below shows it unchecked.
                KopfknopfSetzen(_cmdLock, _cmdLock.Visible, False)
                If _App.UserRights.AllowLockItems = True And _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditLockStatus, "", "", "") = True Then
                    _cmdLock.ToolTip = "Änderungsschutz nicht aktiv, hier klicken, um den Änderungsschutz einzuschalten"
                    _cmdLock.Visible = True
                End If
            End If
        End If

        ' The jump-to-add-in button appears only when ID_AddIn is above 0. Its tooltip names the
        ' add-in by the eAddInType enum description.
        If _Beobachtung IsNot Nothing Then
            If _Beobachtung.ID_AddIn > 0 Then
                _cmdGotoAddIn.Visible = True
                _cmdGotoAddIn.ToolTip = "Aus Erweiterung " & BaseClasses.clsEnums.GetEnumDescription(CType(_Beobachtung.ID_AddIn, BaseClasses.clsEnums.eAddInType))
            Else
                _cmdGotoAddIn.Visible = False
            End If
        Else
            _cmdGotoAddIn.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The first call switches Root to a table layout with two 50% columns and creates
    ''' _Zeilenlayout. Later calls reuse both.
    ''' </summary>
    Private Sub ZeilenAnordnen()

        Dim n As RowDefinition
        Dim Eintrag As LayoutControlItem

        If _Zeilenlayout Is Nothing Then
            With Root.OptionsTableLayoutGroup
                Root.LayoutMode = LayoutMode.Table

                .ColumnDefinitions.Clear()
                .ColumnDefinitions.Add(New ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 50})
                .ColumnDefinitions.Add(New ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 50})
                .RowDefinitions.Clear()
            End With

            _Zeilenlayout = New clsZeilenlayout(Root)

        End If

        ' BeginUpdate and EndUpdate bracket the whole rebuild, so the layout is recalculated once
        ' at the end.
        LayoutMain.BeginUpdate()

        ' Existing rows are set to AutoSize so that each field row takes only its content height.
        For Each n In Root.OptionsTableLayoutGroup.RowDefinitions
            n.SizeType = SizeType.AutoSize
        Next

        With _Zeilenlayout
            .Beginne()

            ' The order of this array decides the row order on the form. Each item is passed to
            ' Zeile with Nothing as its second argument.
            Dim items() As LayoutControlItem = {itemBestimmer, itemSammlung, itemArt, itemArtExtended, itemNachweistyp,
               itemAlter, itemVerhalten, itemQualitaet, itemReproduktion, itemQuartier,
               itemAllochthonie, itemNachweissicherheit, itemSubstrat, itemSubstratzustand,
               itemTraegerbaum, itemDeckungsgrad, itemAnzahlGenauigkeit,
               itemAnzahl, itemEinheit, itemAnzahlMaennlich, itemAnzahlWeiblich, itemDetails}

            For Each Eintrag In items
                .Zeile(Eintrag, Nothing)
            Next

            .Abschluss()
        End With

        ' One more row with 100% height is appended after the field rows. The remarks group goes
        ' into it (Count - 1 is that new row), spanning both columns, so it fills the remaining
        ' height.
        With Root.OptionsTableLayoutGroup.RowDefinitions
            .Add(New RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100})
            grpBemerkung.OptionsTableLayoutItem.RowIndex = .Count - 1
        End With
        grpBemerkung.OptionsTableLayoutItem.ColumnIndex = 0
        grpBemerkung.OptionsTableLayoutItem.ColumnSpan = 2
        ' Sets the top spacing to 10 while keeping the other sides, and assigns it only when it
        ' differs.
        If grpBemerkung.Spacing.Top <> 10 Then grpBemerkung.Spacing = New DevExpress.XtraLayout.Utils.Padding(grpBemerkung.Spacing.Left, grpBemerkung.Spacing.Right, 10, grpBemerkung.Spacing.Bottom)

        LayoutMain.EndUpdate()

    End Sub

#End Region

End Class
End Namespace
