' Refreshes the group-observation edit form: it reloads the shared combo datasets, sets read-only
' and button state from edit rights, lock state and the loaded observation, and shows, labels and
' orders the field panels. RefreshEnabled and RefreshDesign both read shared form state:
' _Beobachtung, which may be Nothing, plus GUID_Daten, CanEditBeobachtung, IsLocked, Optionen and
' _App. RefreshDesign also reads the current txtArt value for several decisions, so it has to run
' again after the species changes for the Art, Alter and Quartier panels to follow. SetBackColor
' handles focus colouring for the remark field only.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditGruppenbeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " Beobachter-Combo "

    Public Sub RefreshCombo_Beobachter()

        CheckCombo(txtBestimmer, txtBestimmer.Value)

    End Sub

#End Region

#Region " Arten - Combo "

    Public Sub RefreshCombo_Arten()

        CheckCombo(txtArt, txtArt.Value)

    End Sub

#End Region

    ''' <summary>
    ''' Refreshes each listed dataset type in the application-wide ComboBoxDatasets, so every form
    ''' using those lists sees the reloaded data, not only this one.
    ''' </summary>
    Public Sub ReLoadCombos()

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.EntnahmeTyp)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Art)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.HerkunftsCode)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DeterminationsCode)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BewertungsCode)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DemoCode)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Projekt)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Mitteilung)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FolterDichte)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.VermutlicheTodesursache)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.GeorefGenauigkeit)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Wartestatus)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NachweisTyp)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Qualität)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)

        Me._App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.GefaehrdungTreppennatter)

        ' The species list is refreshed by the observation's category, so it is skipped when no
        ' observation is loaded.
        If Not _Beobachtung Is Nothing Then _App.NetObjects.ComboBoxDatasets.RefreshArten(_Beobachtung.ID_Kategorie)

    End Sub

    ''' <summary>
    ''' Every input follows CanEditBeobachtung. Read-only controls take the negated flag, while
    ''' chkAllochthonie uses Enabled and so takes it unnegated. txtBemerkung uses ReadOnly instead
    ''' of IsReadOnly because it is a different control type.
    ''' </summary>
    Private Sub RefreshEnabled()

        txtBestimmer.IsReadOnly = Not CanEditBeobachtung
        txtSammlung.IsReadOnly = Not CanEditBeobachtung
        txtArt.IsReadOnly = Not CanEditBeobachtung
        txtArtExtended.IsReadOnly = Not CanEditBeobachtung
        txtNachweistyp.IsReadOnly = Not CanEditBeobachtung
        txtVerhalten.IsReadOnly = Not CanEditBeobachtung
        txtQualitaet.IsReadOnly = Not CanEditBeobachtung
        txtReproduktion.IsReadOnly = Not CanEditBeobachtung
        txtQuartier.IsReadOnly = Not CanEditBeobachtung
        chkAllochthonie.Enabled = CanEditBeobachtung
        Anzahl.IsReadOnly = Not CanEditBeobachtung
        txtEinheit.IsReadOnly = Not CanEditBeobachtung
        txtNachweissicherheit.IsReadOnly = Not CanEditBeobachtung

        txtAnzahlMaennlich.IsReadOnly = Not CanEditBeobachtung
        txtAnzahlWeiblich.IsReadOnly = Not CanEditBeobachtung
        txtDetails.IsReadOnly = Not CanEditBeobachtung
        txtBemerkung.ReadOnly = Not CanEditBeobachtung

        txtAnzahlGenauigkeit.IsReadOnly = Not CanEditBeobachtung
        txtAlter.IsReadOnly = Not CanEditBeobachtung

        txtSubstrat.IsReadOnly = Not CanEditBeobachtung
        txtSubstratzustand.IsReadOnly = Not CanEditBeobachtung
        txtTraegerbaum.IsReadOnly = Not CanEditBeobachtung
        txtDeckungsgrad.IsReadOnly = Not CanEditBeobachtung

        ' The Anzahl button depends only on whether the observation is new, not on edit rights.
        Anzahl.IsButtonEnabled = Beobachtung_IsNew

        ' IIf returns Object, which is converted back to the ButtonEnabled value that Enabled
        ' expects.
        cmdArtSearch.Enabled = IIf(CanEditBeobachtung, ButtonEnabled.True, ButtonEnabled.False)

        ' Header text and lock button are reset to defaults first, so a repeated call never keeps
        ' state from an earlier record.
        HeaderAllgemein.Values.Description = ""
        cmdLock.Visible = False
        cmdLock.Checked = ButtonCheckState.Checked

        If Not _Beobachtung Is Nothing Then
            ' An empty GUID_Daten is treated as a new record. The header only says so once a
            ' category greater than zero is set.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then

                If _Beobachtung.ID_Kategorie > 0 Then
                    HeaderAllgemein.Values.Description = "Neue Beobachtung"
                End If
            Else

                ' For a saved record the ID is shown only when ID_Daten is positive. The two
                ' ring-find add-ins append the ring number, one from Ringnummer and the other from
                ' RingnummerText.
                If _Beobachtung.ID_Daten > 0 Then
                    Select Case _Beobachtung.ID_AddIn
                        Case BaseClasses.clsEnums.eAddInType.FM_Ringfund_Projekt
                            HeaderAllgemein.Values.Description = "ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.Ringnummer
                        Case BaseClasses.clsEnums.eAddInType.Ringfund_Bayern
                            HeaderAllgemein.Values.Description = "ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.RingnummerText
                        Case Else
                            HeaderAllgemein.Values.Description = "ID_Daten: " & _Beobachtung.ID_Daten
                    End Select
                End If

            End If
        End If

        ' Lock handling applies only to saved records. A locked record always shows the button
        ' unchecked. An unlocked record shows it only to users who may lock, so without that right
        ' it stays hidden from the reset above. `And` evaluates both permission checks, not
        ' short-circuiting.
        If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then

            If IsLocked Then
                cmdLock.Visible = True
                cmdLock.Checked = ButtonCheckState.Unchecked

                If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.AddIns_FM_ART_Lock) Then
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv, hier klicken um den Änderungsschutz auszuschalten"
                Else
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv"
                End If

            Else
                cmdLock.Checked = ButtonCheckState.Checked
                If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.AddIns_FM_ART_Lock) Then
                    cmdLock.ToolTipTitle = "Änderungsschutz nicht aktiv, hier klicken um den Änderungsschutz einzuschalten"
                    cmdLock.Visible = True
                End If

            End If

        End If

        ' The add-in button appears only for observations with an ID_AddIn above zero, and its
        ' tooltip uses that enum's description.
        If Not _Beobachtung Is Nothing Then
            If _Beobachtung.ID_AddIn > 0 Then
                cmdGotoAddIn.Visible = True
                cmdGotoAddIn.ToolTipTitle = "Aus Erweiterung " & clsEnums.GetEnumDescription(_Beobachtung.ID_AddIn)
            Else
                cmdGotoAddIn.Visible = False
            End If
        Else
            cmdGotoAddIn.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Decides which field panels are visible and how they are labelled, then fixes their stacking
    ''' and tab order.
    ''' </summary>
    Private Sub RefreshDesign()

        Dim bOK As Boolean
        Dim ID_Art As Integer = 0

        ' Paired with ResumeLayout(True) at the end, so the many visibility changes are laid out
        ' in one pass.
        SuspendLayout()

        ' ##Bestimmer
        bOK = Optionen.ViewControlSettingsGroup.IsBestimmer
        ' Pattern used for several panels: visible if the view setting enables it or the field is
        ' required, so a required field is never hidden.
        If Optionen.RequiredFields.Bestimmer Then
            bOK = True
        End If
        PanelBestimmer.Visible = bOK

        PanelSammlung.Visible = Optionen.ViewControlSettingsGroup.IsSammlung

        ' ##Art
        PanelArt.Visible = True
        ' The extended species panel starts hidden. It is shown only for a numeric species value
        ' matching one of three special cases, checked in order so the first match sets the label.
        PanelArtExtended.Visible = False

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
            If clsGlobalFunctions.IsNegativnachweis(txtArt.Value) Then
                PanelArtExtended.Visible = True
                lblArtExtended.Text = "Negativnachweis"
            ElseIf clsGlobalFunctions.IsNichtKartiert(txtArt.Value) Then
                PanelArtExtended.Visible = True
                lblArtExtended.Text = "Nicht kartierte Art"
            ElseIf clsGlobalFunctions.IsDummyArt(txtArt.Value) Then
                PanelArtExtended.Visible = True
                lblArtExtended.Text = "Nicht eingepflegte Art"
            End If

        End If

        ' ##Nachweistyp
        bOK = Optionen.ViewControlSettingsGroup.IsNachweistyp
        If Optionen.RequiredFields.Nachweistyp Then
            bOK = True
        End If
        PanelNachweistyp.Visible = bOK

        ' ##Alter
        bOK = False

        ' Age is hidden by default. Vertebrate and tick categories follow the view setting. Bats
        ' show it only when the species value is a numeric bat ID and the observation comes from
        ' the FM_Ringfund_Projekt add-in. Every other category keeps it hidden.
        If Not _Beobachtung Is Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Vertebraten, clsEnums.eKategorie.Zeckenbeobachtung
                    bOK = Optionen.ViewControlSettingsGroup.IsAlter
                Case clsEnums.eKategorie.Fledermaus
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
                        ' Implicit conversion of the control value to Integer, guarded by the
                        ' IsNumber check above.
                        ID_Art = txtArt.Value
                        If clsGlobalFunctions.IsFledermaus(ID_Art, _App) Then
                            If _Beobachtung.ID_AddIn = BaseClasses.clsEnums.eAddInType.FM_Ringfund_Projekt Then
                                bOK = Optionen.ViewControlSettingsGroup.IsAlter
                            End If
                        End If
                    End If

            End Select

        End If

        PanelAlter.Visible = bOK

        ' ##Verhalten
        bOK = Optionen.ViewControlSettingsGroup.IsVerhalten
        If Optionen.RequiredFields.Verhalten Then
            bOK = True
        End If
        PanelVerhalten.Visible = bOK

        ' ##Qualitaet
        bOK = Optionen.ViewControlSettingsGroup.IsQualitaet
        If Optionen.RequiredFields.Qualitaet Then
            bOK = True
        End If
        PanelQualitaet.Visible = bOK

        ' ##ReproIdent
        bOK = Optionen.ViewControlSettingsGroup.IsReproduktion
        If Optionen.RequiredFields.Reproduktion Then
            bOK = True
        End If
        PanelReproduktion.Visible = bOK

        ' ##Quartier
        PanelQuartier.Visible = Optionen.ViewControlSettingsGroup.IsAllochthonie

        ' With the Allochthonie setting on, a bat species swaps the checkbox for the Quartier text
        ' field and relabels the row. Any other or non-numeric species shows the checkbox labelled
        ' Status. With the setting off, the whole panel is hidden and the inner controls keep
        ' their last state.
        If Optionen.ViewControlSettingsGroup.IsAllochthonie Then
            bOK = False

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
                bOK = clsGlobalFunctions.IsFledermaus(txtArt.Value, _App)
            End If

            If bOK Then
                chkAllochthonie.Visible = False
                txtQuartier.Visible = True
                lblQuartier.Text = "Quartier"
            Else
                chkAllochthonie.Visible = True
                txtQuartier.Visible = False
                lblQuartier.Text = "Status"
            End If

        End If

        ' ##Anzahl
        bOK = Optionen.ViewControlSettingsGroup.IsAnzahl
        If Optionen.RequiredFields.Anzahl Then
            bOK = True
        End If
        PanelAnzahl.Visible = bOK
        ' The accuracy panel deliberately shares the Anzahl flag, so it can never be visible
        ' without the count.
        PanelAnzahlGenauigkeit.Visible = bOK

        ' ##Einheit
        bOK = Optionen.ViewControlSettingsGroup.IsEinheit
        If Optionen.RequiredFields.Einheit Then
            bOK = True
        End If
        PanelEinheit.Visible = bOK

        ' ##Nachweissicherheit
        PanelNachweissicherheit.Visible = Optionen.ViewControlSettingsGroup.IsNachweissicherheit

        ' ##Substrat
        bOK = False
        ' Substrat, Substratzustand, Traegerbaum and Deckung appear only for the two tree-cavity
        ' categories, each gated by its own view setting.
        If Not _Beobachtung Is Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Baumhoehle, clsEnums.eKategorie.Baumhoehlenkontrolle
                    bOK = Optionen.ViewControlSettingsGroup.IsSubstrat
            End Select
        End If
        PanelSubstrat.Visible = bOK

        ' ##Substratzustand
        bOK = False
        If Not _Beobachtung Is Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Baumhoehle, clsEnums.eKategorie.Baumhoehlenkontrolle
                    bOK = Optionen.ViewControlSettingsGroup.IsSubstratzustand
            End Select
        End If
        PanelSubstratzustand.Visible = bOK

        ' ##Traegerbaum
        bOK = False
        If Not _Beobachtung Is Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Baumhoehle, clsEnums.eKategorie.Baumhoehlenkontrolle
                    bOK = Optionen.ViewControlSettingsGroup.IsTraegerbaum
            End Select
        End If
        PanelTraegerbaum.Visible = bOK

        ' ##Deckung
        bOK = False
        If Not _Beobachtung Is Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Baumhoehle, clsEnums.eKategorie.Baumhoehlenkontrolle
                    bOK = Optionen.ViewControlSettingsGroup.IsDeckung
            End Select
        End If
        PanelDeckung.Visible = bOK


        ' bOK starts True, so with no observation loaded both count panels show regardless of
        ' settings. Labels are reset before the category check so switching away from a tree
        ' category restores the male/female texts.
        bOK = True
        lblAnzahlMaennlich.Text = "Anzahl männlich"
        lblAnzahlMaennlich.Refresh()
        lblAnzahlWeiblich.Text = "Anzahl weiblich"
        lblAnzahlWeiblich.Refresh()
        If Not _Beobachtung Is Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                ' Example: a Baumhoehle observation relabels the two counts as flowering and not
                ' flowering, and visibility follows IsAnzahlBluehend instead of
                ' IsAnzahlMaennlichWeiblich.
                Case clsEnums.eKategorie.Baumhoehle, clsEnums.eKategorie.Baumhoehlenkontrolle
                    bOK = Optionen.ViewControlSettingsGroup.IsAnzahlBluehend

                    lblAnzahlMaennlich.Text = "Anzahl blühend"
                    lblAnzahlMaennlich.Refresh()
                    lblAnzahlWeiblich.Text = "Anzahl nicht blühend"
                    lblAnzahlWeiblich.Refresh()
                Case Else
                    bOK = Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich

            End Select

        End If

        PanelAnzahlMaennlich.Visible = bOK
        PanelAnzahlWeiblich.Visible = bOK

        PanelDetails.Visible = Optionen.ViewControlSettingsGroup.IsAnzahlDetails

        ' Child indices run from 21 for PanelBestimmer down to 0 for PanelBemerkung, fixing the
        ' panels' z-order independent of designer order. A new panel needs an index here and a tab
        ' index below.
        PanelMain.Controls.SetChildIndex(PanelBestimmer, 21)
        PanelMain.Controls.SetChildIndex(PanelSammlung, 20)
        PanelMain.Controls.SetChildIndex(PanelArt, 19)
        PanelMain.Controls.SetChildIndex(PanelArtExtended, 18)
        PanelMain.Controls.SetChildIndex(PanelNachweistyp, 17)
        PanelMain.Controls.SetChildIndex(PanelAlter, 16)
        PanelMain.Controls.SetChildIndex(PanelVerhalten, 15)
        PanelMain.Controls.SetChildIndex(PanelQualitaet, 14)
        PanelMain.Controls.SetChildIndex(PanelReproduktion, 13)
        PanelMain.Controls.SetChildIndex(PanelQuartier, 12)
        PanelMain.Controls.SetChildIndex(PanelNachweissicherheit, 11)
        PanelMain.Controls.SetChildIndex(PanelSubstrat, 10)
        PanelMain.Controls.SetChildIndex(PanelSubstratzustand, 9)
        PanelMain.Controls.SetChildIndex(PanelTraegerbaum, 8)
        PanelMain.Controls.SetChildIndex(PanelDeckung, 7)
        PanelMain.Controls.SetChildIndex(PanelAnzahlGenauigkeit, 6)
        PanelMain.Controls.SetChildIndex(PanelAnzahl, 5)
        PanelMain.Controls.SetChildIndex(PanelEinheit, 4)
        PanelMain.Controls.SetChildIndex(PanelAnzahlMaennlich, 3)
        PanelMain.Controls.SetChildIndex(PanelAnzahlWeiblich, 2)
        PanelMain.Controls.SetChildIndex(PanelDetails, 1)
        PanelMain.Controls.SetChildIndex(PanelBemerkung, 0)

        ' Tab indices ascend through the same panel sequence, from 0 for PanelBestimmer to 21 for
        ' PanelBemerkung, so keyboard navigation follows the order set above.
        PanelBestimmer.TabIndex = 0
        PanelSammlung.TabIndex = 1
        PanelArt.TabIndex = 2
        PanelArtExtended.TabIndex = 3
        PanelNachweistyp.TabIndex = 4
        PanelAlter.TabIndex = 5
        PanelVerhalten.TabIndex = 6
        PanelQualitaet.TabIndex = 7
        PanelReproduktion.TabIndex = 8
        PanelQuartier.TabIndex = 9
        PanelNachweissicherheit.TabIndex = 10
        PanelSubstrat.TabIndex = 11
        PanelSubstratzustand.TabIndex = 12
        PanelTraegerbaum.TabIndex = 13
        PanelDeckung.TabIndex = 14
        PanelAnzahlGenauigkeit.TabIndex = 15
        PanelAnzahl.TabIndex = 16
        PanelEinheit.TabIndex = 17
        PanelAnzahlMaennlich.TabIndex = 18
        PanelAnzahlWeiblich.TabIndex = 19
        PanelDetails.TabIndex = 20
        PanelBemerkung.TabIndex = 21

        ResumeLayout(True)
        ' Processes pending window messages so the new layout paints immediately. Queued event
        ' handlers may also run before this method returns.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Only txtBemerkung is handled; any other object passed in is ignored.
    ''' </summary>
    Private Sub SetBackColor(ByVal oControl As Object)

        Dim bActive As Boolean = Optionen.ViewSettings.IsMarkActiveControl

        If oControl Is txtBemerkung Then
            ' The active-field colour is used only when the field has focus and the marking option
            ' is on; otherwise the background returns to white.
            If txtBemerkung.Focused And bActive Then
                txtBemerkung.StateCommon.Back.Color1 = _App.System.EingabeActiveFieldColor
            Else
                txtBemerkung.StateCommon.Back.Color1 = Color.White
            End If
        End If

    End Sub

End Class
