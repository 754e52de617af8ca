' Keeps the observer edit form in step with the loaded _Beobachter object. RefreshData copies the
' record's values into the input controls and then calls RefreshDesign, which picks the visible
' data panel from DisplayMode and the person type and fills the matching grid. RefreshButtons
' works on its own: it derives several edit flags from CanEdit, the owner, the person type, the
' app edition and the user rights, and turns them into read-only states, enabled buttons, lock and
' official toggle tooltips, and the footer hint. Menu_Clicked switches DisplayMode from a numeric
' menu tag and re-runs RefreshDesign.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmEditBeobachter
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Works out which fields and buttons the current user may change. The base flag comes from
    ''' _Beobachter.CanEdit, and every narrower flag below starts from that base and can only be
    ''' cleared, never set. So no field becomes editable when CanEdit refused the record.
    ''' </summary>
    Public Sub RefreshButtons()

        ' Without a loaded observer nothing can be judged, so all controls keep whatever state
        ' they had before.
        If DirectCast(_Beobachter Is Nothing, Boolean) = True Then Exit Sub
        Dim strTemp As String = ""

        txtGUIDBeobachter.IsReadOnly = True 'Muss nicht geändert werden - GUID ist die ID

        'Scahlter einblenden
        cmdLockStatus.Visible = False
        ' Both toggles start hidden, and each branch below shows them only where the record state
        ' or the user's rights call for it. This way a Visible value left over from an earlier
        ' observer cannot remain.
        cmdOffiziell.Visible = False

        ' A locked record always shows the pressed lock toggle, so every user sees the lock. Only
        ' the tooltip tells whether this user may unlock it, which needs both the AllowLockItems
        ' flag and the eEditLockStatus right.
        If _Beobachter.IsLocked = True Then
            cmdLockStatus.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
            cmdLockStatus.Visible = True
            If _App.UserRights.AllowLockItems AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") = True Then cmdLockStatus.ToolTipTitle = "Änderungsschutz aktiv, hier klicken um den Änderungsschutz auszuschalten" Else cmdLockStatus.ToolTipTitle = "Änderungsschutz aktiv"
        Else
            ' An unlocked record shows the toggle only to users who may lock it; for everyone else
            ' it stays hidden.
            cmdLockStatus.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
            If _App.UserRights.AllowLockItems AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") = True Then
                cmdLockStatus.ToolTipTitle = "Änderungsschutz nicht aktiv, hier klicken um den Änderungsschutz einzuschalten"
                cmdLockStatus.Visible = True
            End If
        End If

        ' ID_Owner above zero marks an official element. Example: ID_Owner 1511, marked below as
        ' the public directory, gets the address-card icon and a fixed tooltip. Any other positive
        ' owner gets the message icon and the owner's name, looked up in German from MemoryData.
        If _Beobachter.ID_Owner > 0 Then
            cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
            cmdOffiziell.Visible = True
            If _Beobachter.ID_Owner = 1511 Then 'Öffentliches Verzeichnis
                cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.appbar_address_card_multiple)
                cmdOffiziell.ToolTipTitle = "Beobachter aus öffentlichem Verzeichnis"
            Else
                cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MultiBase_16x16_message)
                If _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") = True Then
                    ' Only a user whose own owner ID equals the record's owner is offered to
                    ' switch the status off; other users see just the owner name.
                    If _App.UserRights.ID_Owner = _Beobachter.ID_Owner Then
                        cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Beobachter.ID_Owner, clsEnums.eSprache.German) & "), hier klicken um den Status auszuschalten"
                    Else
                        cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Beobachter.ID_Owner, clsEnums.eSprache.German) & ")"
                    End If
                Else
                    cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Beobachter.ID_Owner, clsEnums.eSprache.German) & ")"
                End If
            End If
        Else
            ' Marking an unofficial record as official needs the user to belong to an owner
            ' (UserRights.ID_Owner above zero) as well as the eEditOffiziellStatus right;
            ' otherwise the toggle stays hidden.
            cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
            If _App.UserRights.ID_Owner > 0 AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") = True Then
                cmdOffiziell.Visible = True
                cmdOffiziell.ToolTipTitle = "Kein Offizielles Element, hier klicken um den Status einzuschalten"
            End If
        End If

        ' strTemp is handed to CanEdit here. Whatever non-blank text it holds afterwards is shown
        ' as the footer hint at the end of this method.
        Dim blnAllowEditNoPublicBeob As Boolean = _Beobachter.CanEdit(strTemp, False)
        ' This flag covers the salutation and name fields. Example: an editable record with
        ' ID_Owner 1511 ends with this flag False while the base flag stays True, so the names are
        ' locked but the address and contact fields stay editable.
        Dim blnAllowEditGeneric As Boolean = blnAllowEditNoPublicBeob
        If blnAllowEditGeneric = True Then
            If _Beobachter.ID_Owner = 1511 Then blnAllowEditGeneric = False 'Daten eines öffentlichen Beobachters dürfen nicht geändert werden
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.BirdBase_Zentrale, clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BirdBase_Helfer
                    blnAllowEditGeneric = False
                ' Names of a BatBase_Finder stay editable only in the BirdBase edition.
                Case clsEnums.ePersonentyp.BatBase_Finder
                    If Not Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                        blnAllowEditGeneric = False
                    End If
            End Select
        End If

        ' Location and e-mail follow the base flag, except for the listed person types when the
        ' app is not the BirdBase edition.
        Dim blnAllowEditAccountServiceData As Boolean = blnAllowEditNoPublicBeob
        If blnAllowEditAccountServiceData = True Then
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.BirdBase_Zentrale, clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BatBase_Finder, clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BirdBase_Helfer
                    If Not Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then blnAllowEditAccountServiceData = False
            End Select
        End If

        ' The ringer-specific fields and the EWF and licence buttons need all three of the
        ' following: the form's ID_Personentyp is BirdBase_Beringer, the app is the BirdBase
        ' edition, and the user has AllowEditBirdBaseOrte.
        Dim blnAllowEditBirdBaseOrte As Boolean = blnAllowEditNoPublicBeob
        If blnAllowEditBirdBaseOrte = True Then
            If Not Me.ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Beringer Then blnAllowEditBirdBaseOrte = False
            If Not Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then blnAllowEditBirdBaseOrte = False
            If Not Application.UserRights.AllowEditBirdBaseOrte = True Then blnAllowEditBirdBaseOrte = False
        End If

        ' This flag governs the BatBase member buttons. It needs the form's ID_Personentyp to be
        ' BirdBase_Finder and the AllowEditBatBaseOrte right; there is no edition check.
        Dim blnAllowEditBatBaseOrte As Boolean = blnAllowEditNoPublicBeob
        If blnAllowEditBatBaseOrte = True Then
            If Not Me.ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Finder Then blnAllowEditBatBaseOrte = False
            If Not Application.UserRights.AllowEditBatBaseOrte = True Then blnAllowEditBatBaseOrte = False
        End If

        ' This flag only controls the person-type combo. For the listed BirdBase types, changing
        ' the type needs the BirdBase edition and AllowEditBirdBaseOrte; all other types keep the
        ' base flag.
        Dim blnAllowEditBirdBaseOrtePerson As Boolean = blnAllowEditNoPublicBeob
        If blnAllowEditBirdBaseOrtePerson = True Then
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.BirdBase_Zentrale, clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BirdBase_Helfer
                    If Not Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then blnAllowEditBirdBaseOrtePerson = False
                    If Not Application.UserRights.AllowEditBirdBaseOrte = True Then blnAllowEditBirdBaseOrtePerson = False
            End Select
        End If

        ' Text already in strTemp takes precedence. Only when it is blank is a note added that the
        ' current user may be unable to edit some data of this person type.
        If strTemp.Trim = "" Then
            'Bemerkung falls vorhanden wiedergeben --> hier z.B. Spracheinstellung
            Select Case ID_Personentyp
                Case clsEnums.ePersonentyp.BirdBase_Finder, clsEnums.ePersonentyp.BirdBase_Helfer
                    If Not Application.UserRights.AllowEditBatBaseOrte Then
                        strTemp = "Der Beobachter ist ein BatBase-Beobachter. Sie können ggf. nicht alle Daten dieses Beobachters bearbeiten."
                    End If
                Case clsEnums.ePersonentyp.BatBase_Finder
                    If Not Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                        strTemp = "Der Beobachter ist ein BirdBase-Finder. Sie können ggf. nicht alle Daten dieses Beobachters bearbeiten."
                    End If
                Case clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BirdBase_Helfer
                    If Not Application.UserRights.AllowEditBirdBaseOrte OrElse Not Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                        strTemp = "Der Beobachter ist ein BirdBase-Beringer. Sie können ggf. nicht alle Daten dieses Beobachters bearbeiten."
                    End If
            End Select
        End If

        ''''''''''''''''
        'Berechtigungen bezüglich spezifischer Daten bearbeiten
        ''''''''''''''''

        chkIsVisible.Enabled = blnAllowEditNoPublicBeob

        'Berechtigungen bezogen auf Standarddaten allgemein
        txtAnrede.IsReadOnly = Not blnAllowEditGeneric
        txtBeobachter.IsReadOnly = Not blnAllowEditGeneric
        txtVorname.IsReadOnly = Not blnAllowEditGeneric
        txtNachname.IsReadOnly = Not blnAllowEditGeneric

        txtOrt.IsReadOnly = Not blnAllowEditAccountServiceData
        txteMail.IsReadOnly = Not blnAllowEditAccountServiceData

        'Berechtigungen bezogen auf Standarddaten allgemein
        txtPLZ.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtStrasse.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtTelefon.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtFax.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtMobiltelefon.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtInstitution.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtRegion.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtGeburtsdatum.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtLand.IsReadOnly = Not blnAllowEditNoPublicBeob

        'Service und Account
        chkOnlineAuskunft.Enabled = blnAllowEditNoPublicBeob
        chkeMailOnlineAuskunft.Enabled = blnAllowEditNoPublicBeob
        ' Synchronisation is read-only if either CanEditFlagService is False or the base flag is
        ' False.
        txtSynchronisation.IsReadOnly = Not _Beobachter.CanEditFlagService Or Not blnAllowEditNoPublicBeob
        txtSprache.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtBemerkung.IsReadOnly = Not blnAllowEditNoPublicBeob

        'Berechtigungen bezüglich spezifischer Daten bearbeiten
        txtPersonentyp.IsReadOnly = Not blnAllowEditBirdBaseOrtePerson

        txtCodeBeringer.IsReadOnly = Not blnAllowEditBirdBaseOrte
        txtBeringerStatus.IsReadOnly = Not blnAllowEditBirdBaseOrte
        txtAktivitaet.IsReadOnly = Not blnAllowEditBirdBaseOrte
        txtMitteilung.IsReadOnly = Not blnAllowEditNoPublicBeob

        txtAdressierung.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtVerweis.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtZentrale.IsReadOnly = Not blnAllowEditBirdBaseOrte

        txtArten.IsReadOnly = Not blnAllowEditBirdBaseOrte
        txtSoftware.IsReadOnly = Not blnAllowEditBirdBaseOrte

        txtAdresseAlternativ.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtAnsprechberinger.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtBeringergemeinschaft_OLD.IsReadOnly = Not blnAllowEditNoPublicBeob
        txtAnsprechberinger_OLD.IsReadOnly = Not blnAllowEditNoPublicBeob

        txtBeringungen.IsReadOnly = True 'Beringungen können nur in der Hauptanwendung geändert werden, nicht im Hintergrund
        txtWiederfunde.IsReadOnly = True 'Wiederfunde können nur in der Hauptanwendung geändert werden, nicht im Hintergrund

        ' For Behoerde the Institution field is relabelled and bound to Namenszusatz. Its Value is
        ' written here and again in RefreshData, so the content always matches the label chosen
        ' here.
        Select Case ID_Personentyp
            Case clsEnums.ePersonentyp.Behoerde
                txtInstitution.Label = "Namenszusatz"
                txtInstitution.Value = _Beobachter.Namenszusatz
            Case Else
                txtInstitution.Label = "Institution"
                txtInstitution.Value = _Beobachter.Institution
        End Select

        'Buttons aktivieren
        If blnAllowEditBirdBaseOrte Then
            Me.cmdEWFAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdEWFClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdEWFRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

            Me.cmdLizenzAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdLizenzClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdLizenzEdit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdLizenzRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

        Else
            Me.cmdEWFAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdEWFClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdEWFRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

            Me.cmdLizenzAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdLizenzClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdLizenzEdit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdLizenzRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        ' The BatBase member buttons are enabled only with the BatBase flag.
        If blnAllowEditBatBaseOrte Then
            Me.cmdBatBaseMitgliederAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdBatBaseMitgliederRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdBatBaseMitgliederClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            Me.cmdBatBaseMitgliederAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdBatBaseMitgliederRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdBatBaseMitgliederClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        'Speichern-Button freischalten
        With FormFooter
            ' OK and Apply follow only the base flag. A record whose names are locked can
            ' therefore still be saved with changed contact data.
            .OKButtonEnabled = blnAllowEditNoPublicBeob
            .ApplyButtonEnabled = blnAllowEditNoPublicBeob

            ' The hint label appears only when strTemp holds non-blank text.
            .LabelVisible = strTemp.Trim <> ""
            .LabelText = strTemp
        End With

    End Sub

    ''' <summary>
    ''' Copies the record's values into the controls. It does not change any read-only state, so
    ''' permissions need a separate RefreshButtons call. It ends with RefreshDesign so the detail
    ''' panel and grids match the loaded record.
    ''' </summary>
    Public Sub RefreshData()

        With _Beobachter

            ''''''''''''''''''''
            'Standard
            txtBemerkung.Value = .Bemerkung
            txtBeobachter.Value = .Beobachter
            txteMail.Value = .eMail
            txtMobiltelefon.Value = .Mobiltelefon
            txtNachname.Value = .Nachname
            txtOrt.Value = .Ort
            txtFax.Value = .Fax
            txtPLZ.Value = .PLZ
            txtStrasse.Value = .Strasse
            txtTelefon.Value = .Telefon
            txtVorname.Value = .Vorname
            txtRegion.Value = .Region
            chkIsVisible.Checked = .Flag_Visible

            txtBeringergemeinschaft_OLD.Value = .Beringergemeinschaft
            txtAnsprechberinger_OLD.Value = .Ansprechberinger
            txtBeringungen.Value = CStr(.Count_BatBase_Beringungen)
            txtWiederfunde.Value = CStr(.Count_BatBase_Wiederfunde)

            txtArten.Value = .Arten
            txtSoftware.Value = .Software
            txtAdresseAlternativ.Value = .AdresseAlternativ
            txtCodeBeringer.Value = .Code_Beringer
            txtZentrale.Value = .Zentrale

            ' An empty birth date shows as an empty string. A set one shows as day.month.year, for
            ' example 3 March 1980 becomes 03.03.1980.
            If .Gebutsdatum.HasValue Then
                txtGeburtsdatum.Value = .Gebutsdatum.Value.ToString("dd.MM.yyyy")
            Else
                txtGeburtsdatum.Value = ""
            End If

            chkOnlineAuskunft.Checked = .Flag_OnlineAuskunft
            chkeMailOnlineAuskunft.Checked = .Flag_eMail_OnlineAuskunft

        End With

        Select Case ID_Personentyp
            Case clsEnums.ePersonentyp.Behoerde
                txtInstitution.Value = _Beobachter.Namenszusatz
            Case Else
                txtInstitution.Value = _Beobachter.Institution
        End Select

        ' Combo selections are set by key through CheckCombo. The Boolean service flag becomes the
        ' key "1" or "0".
        CheckCombo(txtAnrede, _Beobachter.ID_Anrede)
        CheckCombo(txtPersonentyp, _Beobachter.ID_Personentyp)
        CheckCombo(txtSprache, _Beobachter.ID_Sprache)
        CheckCombo(txtLand, _Beobachter.GUID_Region)
        CheckCombo(txtSynchronisation, IIf(_Beobachter.Flag_Service = True, "1", "0"))

        'Anzeigen des Trackers und der Karte aufrufen
        RefreshDesign()

    End Sub

    ''' <summary>
    ''' Shows at most one data panel, chosen from DisplayMode and, in Details mode, from the person
    ''' type. All four panels are hidden first, so switching modes never leaves two panels visible.
    ''' The button for adding observers from the public directory is shown only while _ID_Beobachter
    ''' is 0.
    ''' </summary>
    Public Sub RefreshDesign()

        PanelDataBatBase.Dock = DockStyle.Fill
        PanelDataBirdBase.Dock = DockStyle.Fill
        PanelDataBirdBaseGruppen.Dock = DockStyle.Fill

        ' Starts True so that any mode or person type without a panel collapses the lower splitter
        ' area instead of showing an empty one.
        Dim blnHideMasterDetailControls As Boolean = True

        Me.PanelDataBatBase.Visible = False
        Me.PanelDataBirdBase.Visible = False
        Me.PanelDataBirdBaseGruppen.Visible = False
        Me.PanelDataBirdBaseLizenzen.Visible = False

        ' In Details mode BirdBase_Finder and BirdBase_Helfer get the BatBase panel and member
        ' grid. BirdBase_Beringer and BatBase_Finder get the BirdBase panel with its combos. Other
        ' person types get no panel.
        Select Case DisplayMode
            Case eDisplayMode.Details
                Select Case ID_Personentyp
                    Case clsEnums.ePersonentyp.BirdBase_Finder, clsEnums.ePersonentyp.BirdBase_Helfer
                        Me.PanelDataBatBase.Visible = True

                        blnHideMasterDetailControls = False
                        CheckCombo(txtAnsprechberinger, _Beobachter.GUID_Ansprechberinger)
                        FillGridMitglieder_BatBase()
                    Case clsEnums.ePersonentyp.BirdBase_Beringer, clsEnums.ePersonentyp.BatBase_Finder
                        Me.PanelDataBirdBase.Visible = True
                        blnHideMasterDetailControls = False

                        CheckCombo(txtBeringerStatus, _Beobachter.ID_BeringerStatus)
                        CheckCombo(txtAktivitaet, _Beobachter.ID_Aktivitaet)
                        CheckCombo(txtMitteilung, _Beobachter.ID_Mitteilung)
                        CheckCombo(txtVerweis, _Beobachter.GUID_VerweisBeobachter)
                        CheckCombo(txtAdressierung, _Beobachter.ID_Adressierung)

                End Select

            Case eDisplayMode.BirdBase_Lizenzen
                Me.PanelDataBirdBaseLizenzen.Visible = True
                blnHideMasterDetailControls = False

                FillGridLizenzen()

            ' Both group modes share one panel. The header text and the visibility of cmdEWFSetAB
            ' tell them apart, and a different fill method loads the grid for each.
            Case eDisplayMode.BirdBase_Gruppenmitglieder
                HeaderGruppen.Text = "Mitglieder"
                Me.PanelDataBirdBaseGruppen.Visible = True
                cmdEWFSetAB.Visible = True
                blnHideMasterDetailControls = False

                FillGridMitglieder_BirdBase()

            Case eDisplayMode.BirdBase_Gruppenzuordnung
                HeaderGruppen.Text = "Gruppenzuordnung"
                Me.PanelDataBirdBaseGruppen.Visible = True
                cmdEWFSetAB.Visible = False
                blnHideMasterDetailControls = False

                FillGridGruppen_BirdBase()

        End Select

        'Vermeidung von Selektionsflackern im Grid bei Scroll
        Me.SplitterMain.Panel2Collapsed = blnHideMasterDetailControls

        'Detailmode-Button anzeigen/verstecken
        cmdDetailMode.Visible = False
        ' Only BirdBase_Beringer gets the button for switching between detail modes.
        Select Case ID_Personentyp
            Case clsEnums.ePersonentyp.BirdBase_Beringer
                cmdDetailMode.Visible = True
        End Select

        'Button zum Hinzufügen von Beobachtern aus öffentlichen Verzeichnis
        cmdAddBeobachterPublicDirectory.Visible = _ID_Beobachter = 0

    End Sub

    ''' <summary>
    ''' Handles menu items whose Tag holds a numeric code. Senders that are not menu items, and
    ''' non-numeric tags, are ignored. 100001 means Details, 100002 Lizenzen, 100003
    ''' Gruppenmitglieder and 100004 Gruppenzuordnung; any other number changes nothing. DisplayMode
    ''' is set before RefreshDesign because RefreshDesign reads it.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim tempTag As Object = Nothing
        Dim TempMenuItem As System.Windows.Forms.ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)
        If TempMenuItem IsNot Nothing Then tempTag = TempMenuItem.Tag

        ' The tag is checked first because CInt would fail on a non-numeric tag.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tempTag) = False Then Exit Sub

        Select Case CInt(tempTag)
            Case 100001
                DisplayMode = eDisplayMode.Details
                RefreshDesign()

            Case 100003
                DisplayMode = eDisplayMode.BirdBase_Gruppenmitglieder
                RefreshDesign()

            Case 100004
                DisplayMode = eDisplayMode.BirdBase_Gruppenzuordnung
                RefreshDesign()

            Case 100002
                DisplayMode = eDisplayMode.BirdBase_Lizenzen
                RefreshDesign()

        End Select

    End Sub

End Class
