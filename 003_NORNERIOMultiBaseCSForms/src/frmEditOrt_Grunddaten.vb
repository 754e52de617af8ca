' Manages an edit form for a place (Ort). RefreshButtons decides what can be edited or clicked,
' mostly from CanEdit, and only touches a panel's fields while that panel is visible. It also sets
' the change-lock and official-place ribbon buttons, the footer, and the child Gebiete controls.
' RefreshData_Grunddaten and RefreshData_WeitereDaten copy values from Ort into the controls,
' opening the OLEDB connection first if it is closed. Each load routine sets its own _DataLoaded
' flag at the end, so a repeat call returns at once while that flag is True.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ' Aktualisierung der Steuerelemente in Abhängigkeit von den Recjten und Einschaltungen
    Private Sub RefreshButtons()
        ' Despite its name, this flag governs nearly every text field and the footer's OK and
        ' Apply buttons, not only geometry. It is taken from CanEdit.
        Dim blHasRight_EditGeometry As Boolean
        ' blHasRight only enables the FFH period checkboxes, while blHasRight_EditFFH governs the
        ' FFH fields and the BfN Art and LRT IDs. Both start as False and keep that value unless
        ' set inside the FFH block.
        Dim blHasRight As Boolean = False
        Dim blHasRight_EditFFH As Boolean = False
        ' btn and Grp are reused for several ribbon controls in turn further down.
        Dim btn As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton = Nothing
        Dim Grp As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup = Nothing

        ' Recjte für Bearbeitungsmöglichkeit setzen
        blHasRight_EditGeometry = Me.CanEdit

        ' While _btnHoeheErmitteln is Nothing, the method leaves before any control changes, so
        ' every field keeps its previous state.
        btn = _btnHoeheErmitteln
        If btn Is Nothing Then Exit Sub

        ' These base fields follow the edit right whichever panels are shown.
        txtOrtsbezeichnung.IsReadOnly = Not blHasRight_EditGeometry
        txtSynonyme.IsReadOnly = Not blHasRight_EditGeometry
        txtNummer.IsReadOnly = Not blHasRight_EditGeometry
        txtHoehe.IsReadOnly = Not blHasRight_EditGeometry
        txtToleranz.IsReadOnly = Not blHasRight_EditGeometry
        txtQualitaet.IsReadOnly = Not blHasRight_EditGeometry
        txtRegion.IsReadOnly = Not blHasRight_EditGeometry
        txtBiotop.IsReadOnly = Not blHasRight_EditGeometry
        txtBemerkung.IsReadOnly = Not blHasRight_EditGeometry

        ' Steuerelemente bearbeitbar schalten
        If panWeitereDaten.Visible = True Then
            ' Only runs while panWeitereDaten is visible, so a hidden panel keeps its previous
            ' state. The date fields also enable or disable their picker buttons.
            txtGewaessertyp.IsReadOnly = Not blHasRight_EditGeometry
            txtBetreuer.IsReadOnly = Not blHasRight_EditGeometry
            txtPaechter.IsReadOnly = Not blHasRight_EditGeometry
            txtEigentuemer.IsReadOnly = Not blHasRight_EditGeometry
            txtLandschaftstyp.IsReadOnly = Not blHasRight_EditGeometry
            txtKastentyp.IsReadOnly = Not blHasRight_EditGeometry
            txtKastennummer.IsReadOnly = Not blHasRight_EditGeometry
            txtGewaesser.IsReadOnly = Not blHasRight_EditGeometry
            txtNaturraum.IsReadOnly = Not blHasRight_EditGeometry
            txtEinzugsgebiet.IsReadOnly = Not blHasRight_EditGeometry
            txtOrtsstatus.IsReadOnly = Not blHasRight_EditGeometry
            txtBiberrevierdetail.IsReadOnly = Not blHasRight_EditGeometry
            txtSchutzwuerdigkeit.IsReadOnly = Not blHasRight_EditGeometry
            txtSynchronisation.IsReadOnly = Not blHasRight_EditGeometry
            txtGueltigAb.IsReadOnly = Not blHasRight_EditGeometry
            txtGueltigAb.IsButtonEnabled = blHasRight_EditGeometry
            txtGueltigBis.IsReadOnly = Not blHasRight_EditGeometry
            txtGueltigBis.IsButtonEnabled = blHasRight_EditGeometry
        End If

        If panHabitatDaten.Visible = True Then
            txtHerkunftsbezeichnung.IsReadOnly = Not blHasRight_EditGeometry
            txtHerkunftsbezeichnung.IsButtonEnabled = blHasRight_EditGeometry
            ' txtArt is always read-only, and only its button follows the right, so the species
            ' can only be chosen through the button, never typed.
            txtArt.IsReadOnly = True
            txtArt.IsButtonEnabled = blHasRight_EditGeometry
            txtBearbeiter.IsReadOnly = Not blHasRight_EditGeometry
            txtDatum.IsReadOnly = Not blHasRight_EditGeometry
            txtDatum.IsButtonEnabled = blHasRight_EditGeometry
            txtPflanzengesellschaft.IsReadOnly = Not blHasRight_EditGeometry
            txtPflanzengesellschaftSonstige.IsReadOnly = Not blHasRight_EditGeometry
            txtWasserhaushalt.IsReadOnly = Not blHasRight_EditGeometry
            txtLichtverhaeltnisse.IsReadOnly = Not blHasRight_EditGeometry
            txtAusgangsgestein.IsReadOnly = Not blHasRight_EditGeometry
            txtNutzung.IsReadOnly = Not blHasRight_EditGeometry
            txtNutzungBemerkung.IsReadOnly = Not blHasRight_EditGeometry
            txtNutzungIntensitaet.IsReadOnly = Not blHasRight_EditGeometry
            txtVerteilungDerArt.IsReadOnly = Not blHasRight_EditGeometry
            txtExposition.IsReadOnly = Not blHasRight_EditGeometry
            txtInklination.IsReadOnly = Not blHasRight_EditGeometry
            txtLagebeschreibung.IsReadOnly = Not blHasRight_EditGeometry
            txtBeeintraechtigung.IsReadOnly = Not blHasRight_EditGeometry
            txtGefaehrdungSonstige.IsReadOnly = Not blHasRight_EditGeometry
        End If

        ' FFH monitoring fields use blHasRight_EditFFH and blHasRight rather than the general edit
        ' right.
        If panFFHMonitoring.Visible = True Then

            ' Reckte prüfen
            If Not _Ort Is Nothing Then
                ' This right drives only the FFH period checkboxes below. It is granted for any of
                ' the three listed place types, and only once the place has a GUID.
                ' set aside: place type list eOrttypen is declared nowhere: If _App.NetObjects.Functions.Ortstyp_Contains(_Ort.GUID_Ort, _App, clsEnums.eOrttypen.AP_FFH & "," & clsEnums.eOrttypen.EHZH_FuB & "," & clsEnums.eOrttypen.EHZH_LRT) = True Then blHasRight = If(Me.GUID_Ort.Trim = "", False, blHasRight_EditGeometry)
                ' Only the AP_FFH and EHZH_FuB types grant FFH field editing, so an EHZH_LRT place
                ' can toggle the period checkboxes but not edit the FFH fields. Both rights stay
                ' False while the place has no GUID or _Ort is Nothing.
                ' set aside: place type list eOrttypen is declared nowhere: If _App.NetObjects.Functions.Ortstyp_Contains(_Ort.GUID_Ort, _App, clsEnums.eOrttypen.AP_FFH & "," & clsEnums.eOrttypen.EHZH_FuB) = True Then blHasRight_EditFFH = If(Me.GUID_Ort.Trim = "", False, blHasRight_EditGeometry)
            End If

            ' Bearbeitbarkeit

            If Me.txtIDOrtFFHBFN.Value.Trim = "" Then
                ' The tooltip shows whether the button will create a new BfN place ID (field
                ' empty) or edit an existing one.
                txtIDOrtFFHBFN.ButtonToolTip = "Ortskennung BfN erzeugen"
            Else
                txtIDOrtFFHBFN.ButtonToolTip = "Ortskennung BfN bearbeiten"
            End If

            ' There are three cases. With the right and an empty ID, the value can be typed and
            ' the button works. With the right and an existing ID, the field is read-only but the
            ' button stays enabled. Without the right, both are locked.
            If blHasRight_EditFFH = True And Me.txtIDOrtFFHBFN.Value.Trim = "" Then
                txtIDOrtFFHBFN.IsReadOnly = False
                txtIDOrtFFHBFN.IsButtonEnabled = True
            ElseIf blHasRight_EditFFH = True And Me.txtIDOrtFFHBFN.Value.Trim <> "" Then
                txtIDOrtFFHBFN.IsButtonEnabled = True
                txtIDOrtFFHBFN.IsReadOnly = True
            Else
                txtIDOrtFFHBFN.IsReadOnly = True
                txtIDOrtFFHBFN.IsButtonEnabled = False
            End If
            txtIDOrtFFHLand.IsReadOnly = Not blHasRight_EditFFH
            txtFlaechengroesse.IsReadOnly = Not blHasRight_EditFFH
            txtFlaechengroesseUF.IsReadOnly = Not blHasRight_EditFFH
            txtLageFFHGebiet.IsReadOnly = Not blHasRight_EditFFH
            txtMonitoringProjekt.IsReadOnly = Not blHasRight_EditFFH
            txtLagebeschreibungFFH.IsReadOnly = Not blHasRight_EditFFH
            txtBundesmonitoring.IsReadOnly = Not blHasRight_EditFFH
            txtLandesmonitoring.IsReadOnly = Not blHasRight_EditFFH
            txtErloschen.IsReadOnly = Not blHasRight_EditFFH

            txtErsatzzeitpunkt.IsReadOnly = Not blHasRight_EditFFH
            ' The two BfN place-ID references are always read-only, so their values can only
            ' change through their buttons, which follow blHasRight_EditFFH below.
            txtKennungErsatzflaeche.IsReadOnly = True
            txtVerlustzeitpunkt.IsReadOnly = Not blHasRight_EditFFH
            txtZusatzinfosVerlust.IsReadOnly = Not blHasRight_EditFFH
            txtVerlustgruende.IsReadOnly = Not blHasRight_EditFFH
            txtKennungUrsprungsflaeche.IsReadOnly = True

            txtBundesmonitoring.IsButtonEnabled = blHasRight_EditFFH
            txtLandesmonitoring.IsButtonEnabled = blHasRight_EditFFH
            txtLageFFHGebiet.IsButtonEnabled = blHasRight_EditFFH

            txtFlaechengroesse.IsButtonEnabled = blHasRight_EditFFH
            txtFlaechengroesseUF.IsButtonEnabled = blHasRight_EditFFH

            txtErloschen.IsButtonEnabled = blHasRight_EditFFH
            txtKennungErsatzflaeche.IsButtonEnabled = blHasRight_EditFFH
            txtVerlustgruende.IsButtonEnabled = blHasRight_EditFFH
            txtKennungUrsprungsflaeche.IsButtonEnabled = blHasRight_EditFFH
            txtVerlustzeitpunkt.IsButtonEnabled = blHasRight_EditFFH
            txtErsatzzeitpunkt.IsButtonEnabled = blHasRight_EditFFH
            If blHasRight_EditFFH = True Then
                ' Because these fields stay read-only, the back colour signals editability: white
                ' when the button can be used, light grey (248,248,248) otherwise.
                txtKennungErsatzflaeche.TextReadOnlyBackColor = Color.FromArgb(255, 255, 255)
                txtKennungUrsprungsflaeche.TextReadOnlyBackColor = Color.FromArgb(255, 255, 255)
            Else
                txtKennungErsatzflaeche.TextReadOnlyBackColor = Color.FromArgb(248, 248, 248)
                txtKennungUrsprungsflaeche.TextReadOnlyBackColor = Color.FromArgb(248, 248, 248)
            End If

            ' The period checkboxes follow blHasRight, not blHasRight_EditFFH.
            chkFFHZeitraum3.Enabled = blHasRight
            chkFFHZeitraum4.Enabled = blHasRight
            chkFFHZeitraum5.Enabled = blHasRight
            chkFFHZeitraum6.Enabled = blHasRight
            chkFFHZeitraum7.Enabled = blHasRight

            ' BfN Art- und LRT IDs

            If blHasRight_EditFFH = True Then

                ' Art ID and LRT ID exclude each other, and whichever is set (> 0) locks the
                ' other. For example, Art ID 1234 with one or more rows in tblFFHBewertung for
                ' this GUID_Ort and ID_Art locks both fields, while with zero rows the Art ID
                ' stays editable.
                If CInt(txtIDArtFFHBFN.Value) > 0 Then
                    ' LRT ID deaktivieren
                    txtIDLRTFFHBFN.IsReadOnly = True
                    txtIDLRTFFHBFN.IsButtonEnabled = False

                    ' Prüfung ob die Art ID gegen geschützt werden darf
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHBewertung", "GUID_Ort=" & FormatGUID(Me.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & CInt(txtIDArtFFHBFN.Value), 0, Nothing, True) > 0 Then
                        ' DCount finds existing FFH ratings for this place and species, so the Art
                        ' ID cannot be changed once ratings use it.
                        txtIDArtFFHBFN.IsReadOnly = True
                        txtIDArtFFHBFN.IsButtonEnabled = False
                    Else
                        txtIDArtFFHBFN.IsReadOnly = False
                        txtIDArtFFHBFN.IsButtonEnabled = True
                    End If

                ElseIf CInt(txtIDLRTFFHBFN.Value) > 0 Then
                    ' Art ID deaktivieren
                    txtIDArtFFHBFN.IsReadOnly = True
                    txtIDArtFFHBFN.IsButtonEnabled = False

                    ' Prüfung ob die LRT ID gegen geschützt werden darf
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHLRTBewertung", "GUID_Ort=" & FormatGUID(Me.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_LRT=" & CInt(txtIDLRTFFHBFN.Value), 0, Nothing, True) > 0 Then
                        ' Same rule for the LRT ID, counted in tblFFHLRTBewertung by GUID_Ort and
                        ' ID_LRT.
                        txtIDLRTFFHBFN.IsReadOnly = True
                        txtIDLRTFFHBFN.IsButtonEnabled = False
                    Else
                        txtIDLRTFFHBFN.IsReadOnly = False
                        txtIDLRTFFHBFN.IsButtonEnabled = True
                    End If

                Else
                    ' Art ID und LRT ID aktivieren
                    txtIDArtFFHBFN.IsReadOnly = False
                    ' Neither ID is set (both 0 or less), so both can be entered.
                    txtIDLRTFFHBFN.IsReadOnly = False
                    txtIDArtFFHBFN.IsButtonEnabled = True
                    txtIDLRTFFHBFN.IsButtonEnabled = True
                End If
            Else
                ' Nicht bearbeiten wenn Sie keine Rechte haben
                txtIDArtFFHBFN.IsReadOnly = True
                ' Without the FFH right, both IDs are locked regardless of their values.
                txtIDLRTFFHBFN.IsReadOnly = True
                txtIDArtFFHBFN.IsButtonEnabled = False
                txtIDLRTFFHBFN.IsButtonEnabled = False
            End If

            ' Prüfen ob es sich um einen EHZH Ort handelt, bestimmtes Label anzeigen
            Select Case CInt(txtVerlustgruende.Value)
                ' Only the loss-reason value 2250 relabels the replacement field as
                ' "Verbundfläche". Every other value, including 0, keeps "Ersatzfläche".
                Case 2250
                    lblKennungErsatzflaeche.Text = "Ortskennung (BfN) Verbundfläche"
                Case Else
                    lblKennungErsatzflaeche.Text = "Ortskennung (BfN) Ersatzfläche"
            End Select
            ' The origin label is the same in every case.
            lblKennungUrsprungsflaeche.Text = "Ortskennung (BfN) Ursprungsfl."

        End If

        If Not _Ort Is Nothing Then
            ' This overrides the setting made inside the panWeitereDaten block and runs even when
            ' that panel is hidden. With a loaded _Ort, the field is also read-only when the place
            ' does not allow editing the service flag.
            txtSynchronisation.IsReadOnly = Not blHasRight_EditGeometry OrElse Not _Ort.CanEditFlagService
        Else
            txtSynchronisation.IsReadOnly = Not blHasRight_EditGeometry
        End If

        ' Bearbeitbarkeit Buttons
        _btnHoeheErmitteln.Enabled = blHasRight_EditGeometry
        ' Every geometry and coordinate action follows the same edit right as the fields.
        _btnKoordinatenEinfuegen.Enabled = blHasRight_EditGeometry
        _btnKoordinatenAssistent.Enabled = blHasRight_EditGeometry
        _btnKoordinatenLoeschen.Enabled = blHasRight_EditGeometry
        _btnGeometrieLoeschen.Enabled = blHasRight_EditGeometry
        _btnImportShape.Enabled = blHasRight_EditGeometry
        _btnImportGPX.Enabled = blHasRight_EditGeometry
        _btnGeometrieDigitalisieren.Enabled = blHasRight_EditGeometry
        ' Duplicating needs a saved place (non-empty GUID_Ort), a loaded Ort and the eAddNewOrt
        ' user right. It does not depend on CanEdit, so a read-only place can still be duplicated.
        _btnOrtDuplizieren.Enabled = If(Me.GUID_Ort.Trim <> "" AndAlso Not Ort Is Nothing, _App.User.HasRights(clsEnums.eUserRights.eAddNewOrt, "", "", ""), False)

        ' Mirrors the current extra-fields display state onto the toggle button.
        _btnZusatzfelder.Checked = Me.IsShowZusatzfelder

        ' Sprungbuttons ein/ausblenden 
        If Not Ort Is Nothing Then
            ' Each jump button appears only when Ort holds a non-blank GUID for its original or
            ' copy. Without an Ort, both are hidden.
            _btnGotoOriginal.Visible = IIf(Ort.GUID_Ort_Original.Trim <> "", True, False)
            _btnGotoCopy.Visible = IIf(Ort.GUID_Ort_Copy.Trim <> "", True, False)
        Else
            _btnGotoOriginal.Visible = False
            _btnGotoCopy.Visible = False
        End If

        ' In this app type the import and digitising buttons are hidden even though they were
        ' enabled above. This method never makes them visible again.
        ' set aside: app type LISEditor_EXPERTE is declared nowhere in this version: If _App.Version.AppType = clsEnums.eAppType.LISEditor_EXPERTE Then
            ' set aside: _btnImportShape.Visible = False
            ' set aside: _btnImportGPX.Visible = False
            ' set aside: _btnGeometrieDigitalisieren.Visible = False
        ' set aside: End If

        ' Befehl "Höhe ermitteln" anzeigen ?
        Select Case _App.Version.AppEdition
            ' The ArtenDB edition hides the height-lookup button, even though its Enabled state
            ' was set above. All other editions show it.
            Case clsEnums.eAppEdition.ArtenDB
                _btnHoeheErmitteln.Visible = False

            Case Else
                _btnHoeheErmitteln.Visible = True
        End Select

        ' The inline height button is hidden, not just disabled, without the edit right.
        txtHoehe.IsButtonVisible = blHasRight_EditGeometry

        ' Schutzstatus setzen
        If _GUID_Ort.Trim <> "" Then
            ' The lock group only applies to saved places. There are three states. If the place
            ' itself is locked, the button is checked with a padlock. If only dependent items are
            ' locked, it is unchecked with the padlock_Berry icon and a "(!)" hint. If neither, it
            ' is hidden unless the user may lock items.
            Grp = _grpAenderungsschutz
            btn = _btnLockedOrt
            btn.Enabled = True
            If _App.NetObjects.LockItems.Item_Locked(_GUID_Ort) = True Then
                Grp.Visible = True
                btn.Visible = True
                btn.ToolTipImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.padlock)
                btn.Checked = True
                ' Both lock permissions must hold for the tooltip to invite a click. Otherwise it
                ' only reports the status, and the button text is the same either way.
                If _App.UserRights.AllowLockItems = True AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") = True Then
                    btn.TextLine1 = "Änderungsschutz"
                    btn.TextLine2 = "aktiv"
                    btn.ToolTipBody = "Hier klicken um den Änderungsschutz für den Ort auszuschalten."
                Else
                    btn.TextLine1 = "Änderungsschutz"
                    btn.TextLine2 = "aktiv"
                    btn.ToolTipBody = "Änderungsschutz aktiv"
                End If
            ElseIf _App.NetObjects.LockItems.Item_Childs_Locked(_GUID_Ort) Then
                ' The place is not locked, but some dependent observations are, so the group is
                ' shown as a warning.
                Grp.Visible = True
                btn.Checked = False
                btn.Visible = True
                btn.ToolTipImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.padlock_Berry)
                If _App.UserRights.AllowLockItems = True AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") = True Then
                    btn.TextLine1 = "Änderungsschutz"
                    btn.TextLine2 = " nicht aktiv (!)"
                    btn.ToolTipBody = "Es sind abhängige Beobachtungen im Änderungsschutz. Hier klicken um den Änderungsschutz für den Ort einzuschalten."
                Else
                    btn.TextLine1 = "Änderungsschutz"
                    btn.TextLine2 = " nicht aktiv (!)"
                    btn.ToolTipBody = "Der Änderungsschutz für diesen Ort ist nicht aktiv," & vbCrLf & "es sind jedoch abhängige Beobachtungen geschützt."
                End If

            Else
                ' Nothing is locked. The button and group stay hidden unless AllowLockItems and
                ' eEditLockStatus both hold, in which case they appear as "nicht aktiv" with a
                ' click hint.
                Grp.Visible = False
                btn.Checked = False
                btn.Visible = False
                btn.ToolTipImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.padlock)
                If _App.UserRights.AllowLockItems = True AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") = True Then
                    btn.TextLine1 = "Änderungsschutz"
                    btn.TextLine2 = "nicht aktiv"
                    btn.ToolTipBody = "Hier klicken um den Änderungsschutz für den Ort einzuschalten."
                    btn.Visible = True
                    Grp.Visible = True
                End If
            End If
        End If

        ' Schutzstatus setzen
        If _GUID_Ort.Trim <> "" Then
            ' Official-place button, again only for saved places. ID_Owner > 0 marks the place as
            ' official, and the tooltip names the owner from the MemoryData owner lookup.
            btn = _btnOffiziellOrt

            btn.Enabled = True
            If Ort.ID_Owner > 0 Then
                btn.Checked = True
                btn.Visible = True
                btn.TextLine1 = "Offizieller Ort"
                btn.TextLine2 = "aktiv"
                btn.ToolTipImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.user)
                btn.ToolTipBody = "Offizieller Ort (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(Ort.ID_Owner), clsEnums.eSprache.German) & ")"
                ' The click hint to switch the status off is only given when the user has an owner
                ' ID, the eEditOffiziellStatus right, and the same owner as the place. For
                ' example, place owner 3 with user owner 7 keeps the plain owner tooltip.
                If _App.UserRights.ID_Owner > 0 AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") = True Then
                    If Ort.ID_Owner = _App.UserRights.ID_Owner OrElse Ort.ID_Owner = 0 Then
                        btn.Checked = True
                        btn.ToolTipBody = "Hier klicken um den Status Offizieller Ort für den Ort auszuschalten."
                    End If
                End If

            Else
                ' The place is not official. The button is hidden unless the user has an owner ID
                ' and the right. Since Ort.ID_Owner is not > 0 here, any such user then sees it,
                ' e.g. user owner 7 with place owner 0 shows "nicht aktiv".
                btn.Visible = False
                btn.Checked = False
                btn.TextLine1 = "Offizieller Ort"
                btn.TextLine2 = "nicht aktiv"
                btn.ToolTipBody = "Hier klicken um den Status Offizieller Ort für den Ort einzuschalten."
                btn.ToolTipImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.user)
                If _App.UserRights.ID_Owner > 0 AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") = True Then
                    If Ort.ID_Owner = _App.UserRights.ID_Owner OrElse Ort.ID_Owner = 0 Then
                        btn.Visible = True
                    End If
                End If
            End If
        End If

        With FormFooter
            ' Without the edit right, OK and Apply are disabled, and the footer label shows
            ' CanEditText instead.
            .OKButtonEnabled = blHasRight_EditGeometry
            .ApplyButtonEnabled = blHasRight_EditGeometry
            .LabelVisible = Not blHasRight_EditGeometry
            .LabelText = CanEditText
        End With

        If Application.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = True Then
            ' Each Gebiete child control is refreshed only when its view option is on, but
            ' Gebiete_Ortstypen always is.
            Gebiete_Journal.RefreshButtons()
        End If
        If Application.Optionen.ViewSettings.IsShowGebieteTimeLine = True Then
            Gebiete_TimeLine.RefreshButtons()
        End If
        If Application.Optionen.ViewSettings.IsShowGebieteRegionen = True Then
            Gebiete_Regionen.RefreshButtons()
        End If
        Gebiete_Ortstypen.RefreshButtons()
    End Sub

    ' Daten in den Steuerelementen darstellen - Reiter Grunddaten
    Private Sub RefreshData_Grunddaten()

        ' Collects the LAEA cell names, joined by " / ", for txtLAEA.
        Dim sbCoordinates As New Text.StringBuilder

        ' This tab is loaded only once per load cycle.
        If _DataLoaded_Grunddaten = True Then Return
        ' Without a connection object, the method leaves without loading and without setting the
        ' loaded flag. A closed connection is opened first.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

        ' With no Ort, nothing is loaded and the flag stays False, so a later call tries again.
        If Ort Is Nothing Then Exit Sub
        With Ort
            txtOrtsbezeichnung.Value = .Ortsbezeichnung
            txtSynonyme.Value = .Synonyme
            txtBemerkung.Value = .Bemerkung
            txtNummer.Value = .Nummer

            ' NZ turns a missing height into "", which fails IsNumber and gives an empty field. A
            ' stored 0 is also shown empty: Hoehe 350 shows "350", while Hoehe 0 or Nothing shows
            ' "".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(.Hoehe, "")) Then
                txtHoehe.Value = CStr(.Hoehe.Value)

                ' Spezialstatus Höhe = 0 darstellen
                If txtHoehe.Value = "0" Then txtHoehe.Value = ""
            Else
                txtHoehe.Value = ""
            End If
            ' MTB text is built only for a value > 0. For example, MTB 5432 with Raster "x" gives
            ' "5432 / " plus MTBQ_Text plus " / x", and a blank Raster drops the last part.
            If .MTB.HasValue Then
                If .MTB.Value > 0 Then
                    If .Raster.Trim <> "" Then
                        txtMTB.Value = .MTB.Value & " / " & .MTBQ_Text & " / " & .Raster.Trim
                    Else
                        txtMTB.Value = .MTB.Value & " / " & .MTBQ_Text
                    End If
                Else
                    txtMTB.Value = ""
                End If
            Else
                txtMTB.Value = ""
            End If

            ' The LAEA text starts with the 10 km cell name for a code > 0, then adds the raster
            ' text if not blank, then the 1 km cell name if that code is > 0. The 1 km part is
            ' never shown without a 10 km code.
            If .LAEACellCode.HasValue Then
                If .LAEACellCode.Value > 0 Then
                    sbCoordinates.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(.LAEACellCode.Value))

                    ' L10_Raster mit Zellbeschriftung anzeigen
                    If .LAEARaster.Trim <> "" Then
                        sbCoordinates.Append(" / " & .LAEARaster)
                    End If

                    ' L1 
                    If .LAEA1CellCode.HasValue Then
                        If .LAEA1CellCode.Value > 0 Then
                            sbCoordinates.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(.LAEA1CellCode.Value))
                        End If
                    End If
                    txtLAEA.Value = sbCoordinates.ToString
                Else
                    txtLAEA.Value = ""
                End If
            Else
                txtLAEA.Value = ""
            End If

            ' Trefferungenauigkeit / Geometriequalität
            CheckCombo(txtToleranz, .ID_Toleranz)
            CheckCombo(txtQualitaet, .ID_Qualitaet)

            ' Region und Biotop
            If _App.Version.AppEdition <> clsEnums.eAppEdition.ArtenDB Then
                CheckCombo(txtBiotop, .Biotop)
                CheckCombo(txtRegion, .Region)
            End If

            ' The stored geometry and find point are kept in _OldGeometry and _OldFundpunkt before
            ' the pending-edit state is reset below.
            _OldGeometry = .Geometry
            _OldFundpunkt = .Fundpunkt
        End With

        ' Clears pending coordinate and geometry deletions, any new geometry, and new X/Y, so no
        ' edit from an earlier load is still pending when RefreshGeometryData runs.
        _DeleteCoords = False
        _DeleteGeometry = False

        _NewGeometry = Nothing
        _NewX = 0
        _NewY = 0
        RefreshGeometryData()

        ' The flag is set last, so any early exit above leaves the tab marked as not loaded.
        _DataLoaded_Grunddaten = True
    End Sub

    ' Daten in den Steuerelementen darstellen - Reiter Weitere Daten
    Private Sub RefreshData_WeitereDaten()
        ' Same once-only guard, connection handling and Ort check as the Grunddaten tab, using its
        ' own flag.
        If _DataLoaded_WeitereDaten = True Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

        If Ort Is Nothing Then Exit Sub
        With Ort
            ' Each field is filled only when its view option is enabled. Fields switched off by
            ' options keep their previous contents.
            If Application.Optionen.ViewControlSettingsOrte.IsBetreuer = True Then CheckCombo(txtBetreuer, .GUID_Betreuer)
            If Application.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail Then CheckCombo(txtBiberrevierdetail, .ID_Biberrevierdetail)
            If Application.Optionen.ViewControlSettingsOrte.IsEigentuemer Then CheckCombo(txtEigentuemer, .GUID_Eigentuemer)
            If Application.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet Then CheckCombo(txtEinzugsgebiet, .ID_Einzugsgebiet)
            If Application.Optionen.ViewControlSettingsOrte.IsGewaesser Then CheckCombo(txtGewaesser, .Gewaesser)
            If Application.Optionen.ViewControlSettingsOrte.IsGewaessertyp Then CheckCombo(txtGewaessertyp, .ID_Gewaessertyp)
            If Application.Optionen.ViewControlSettingsOrte.IsKastentyp Then CheckCombo(txtKastentyp, .ID_Kastentyp)
            If Application.Optionen.ViewControlSettingsOrte.IsLandschaftstyp Then CheckCombo(txtLandschaftstyp, .ID_Landschaftstyp)
            If Application.Optionen.ViewControlSettingsOrte.IsNaturraum Then CheckCombo(txtNaturraum, .ID_Naturraum)
            If Application.Optionen.ViewControlSettingsOrte.IsOrtsstatus Then CheckCombo(txtOrtsstatus, .ID_Status)
            If Application.Optionen.ViewControlSettingsOrte.IsPaechter Then CheckCombo(txtPaechter, .GUID_Paechter)
            ' The boolean flags are passed to the combos as the keys "1" (True) and "0" (False).
            If Application.Optionen.ViewControlSettingsOrte.IsSynchronisation Then CheckCombo(txtSynchronisation, IIf(.Flag_Service, "1", "0"))
            If Application.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit Then CheckCombo(txtSchutzwuerdigkeit, IIf(.Flag_Schutzwuerdigkeit, "1", "0"))

            ' Validity dates are shown as dd.MM.yyyy, and a missing date gives an empty field.
            If Application.Optionen.ViewControlSettingsOrte.IsGueltigkeit = True Then
                If .Gueltig_Ab.HasValue = True Then
                    txtGueltigAb.Value = .Gueltig_Ab.Value.ToString("dd.MM.yyyy")
                Else
                    txtGueltigAb.Value = ""
                End If

                If .Gueltig_Bis.HasValue = True Then
                    txtGueltigBis.Value = .Gueltig_Bis.Value.ToString("dd.MM.yyyy")
                Else
                    txtGueltigBis.Value = ""
                End If
            End If

            If Application.Optionen.ViewControlSettingsOrte.IsKastennummer = True Then
                ' The box number works like the height: a missing value or 0 shows an empty field,
                ' e.g. 12 shows "12".
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(.KastenNummer, "")) Then
                    txtKastennummer.Value = CStr(.KastenNummer.Value)
                    If txtKastennummer.Value = "0" Then txtKastennummer.Value = ""
                Else
                    txtKastennummer.Value = ""
                End If
            End If
        End With

        ' Set only after a complete load, matching the Grunddaten routine.
        _DataLoaded_WeitereDaten = True
    End Sub

End Class
