' Builds the observer edit form's state from the loaded `_Beobachter`: which header buttons,
' fields and action buttons the current user may use, which values the fields show, and which
' right-hand panel is visible. `RefreshData` copies the record into the controls and ends by
' calling `RefreshDesign`. `RefreshDesign` picks one right-hand group from `DisplayMode` and the
' person type. It then orders the groups with `RechteAnsichtenOrdnen` and recomputes the form's
' minimum width in `SpaltenGrenzenSetzen`. `RefreshButtons` combines `CanEdit`, guest status, the
' owner, the app edition and user rights into per-area edit flags and one explanatory message.
' `_InstitutionIstNamenszusatz` is shared state that records which property currently fills
' `txtInstitution`.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Partial Public Class frmEditBeobachter
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Does nothing when no observer is loaded. Otherwise it derives a general edit flag and
    ''' narrower flags for names, place, person type, ringer data, association and group members,
    ''' each starting from the general flag and only ever being turned off.
    ''' </summary>
    Public Sub RefreshButtons()
        Dim MeldungSperre As String = ""
        If _Beobachter Is Nothing Then Exit Sub

        Me.txtGUIDBeobachter.IsReadOnly = True

        'Kopfknopf
        Dim MeldungBerechtigung As String = ""
        ' Both checks write into the same `MeldungSperre` string; the result decides whether each
        ' header button can be toggled. The `KopfknopfSetzen` calls just below then reset both
        ' buttons before the branches re-set them.
        Me.KopfknopfUmschaltbar(_cmdLockStatus, Me.AenderungsschutzAenderbar(MeldungSperre))
        Me.KopfknopfUmschaltbar(_cmdOffiziell, Me.OffiziellAenderbar(MeldungSperre))


        Me.KopfknopfSetzen(_cmdLockStatus, False, False)
        Me.KopfknopfSetzen(_cmdOffiziell, False, False)

        'Aenderungsschutz

        If _Beobachter.IsLocked Then
            Me.KopfknopfSetzen(_cmdLockStatus, True, True)

            ' The tooltip offers switching the lock off only when the user rights allow locking
            ' items and the user holds the `LockItems` right; otherwise it just reports the state.
            If _App.UserRights.AllowLockItems AndAlso _App.User.HasRights(clsEnums.eUserRights.LockItems, , , "") Then
                _cmdLockStatus.ToolTip = "Änderungsschutz aktiv, hier klicken, um den Änderungsschutz auszuschalten"
            Else
                _cmdLockStatus.ToolTip = "Änderungsschutz aktiv"
            End If
        Else
            ' Passes the button's current `Visible` value, so an unlocked record does not change
            ' the button's visibility here; only users with lock rights have it forced visible
            ' below.
            Me.KopfknopfSetzen(_cmdLockStatus, _cmdLockStatus.Visible, False)
            If _App.UserRights.AllowLockItems AndAlso _App.User.HasRights(clsEnums.eUserRights.LockItems, , , "") Then
                _cmdLockStatus.ToolTip = "Änderungsschutz nicht aktiv, hier klicken, um den Änderungsschutz einzuschalten"
                _cmdLockStatus.Visible = True
            End If
        End If

        'Offiziell 

        If _Beobachter.ID_Owner > 0 Then
            Me.KopfknopfSetzen(_cmdOffiziell, True, True)


            ' Owner ID 1511 gets the internet icon and the public-directory tooltip. Every other
            ' owner gets the gold-star icon and the owner's name, read from `MemoryData`.
            If _Beobachter.ID_Owner = 1511 Then
                _cmdOffiziell.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.internet)
                _cmdOffiziell.ToolTip = "Beobachter aus öffentlichem Verzeichnis"
            Else

                _cmdOffiziell.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.stern_gold_fehlt)

                If _App.User.HasRights(clsEnums.eUserRights.NewOrArchiveOwnerData, , , "") Then
                    ' The "click to switch off" hint appears only if the user has the owner-data
                    ' right and belongs to the same owner as the record.
                    If _App.UserRights.ID_Owner = _Beobachter.ID_Owner Then
                        _cmdOffiziell.ToolTip = $"Offizielles Element ({_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner_Name1, _Beobachter.ID_Owner, clsEnums.eSprache.Standard)}), hier klicken, um den Status auszuschalten"
                    Else
                        _cmdOffiziell.ToolTip = $"Offizielles Element ({_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner_Name1, _Beobachter.ID_Owner, clsEnums.eSprache.Standard)})"
                    End If
                Else
                    _cmdOffiziell.ToolTip = $"Offizielles Element ({_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner_Name1, _Beobachter.ID_Owner, clsEnums.eSprache.Standard)})"
                End If
            End If
        Else
            Me.KopfknopfSetzen(_cmdOffiziell, _cmdOffiziell.Visible, False)
            ' Offering to mark the record official needs both an owner on the user's side
            ' (`ID_Owner` > 0) and the owner-data right.
            If _App.UserRights.ID_Owner > 0 AndAlso _App.User.HasRights(clsEnums.eUserRights.NewOrArchiveOwnerData, , , "") Then
                _cmdOffiziell.Visible = True
                _cmdOffiziell.ToolTip = "Kein Offizielles Element, hier klicken, um den Status einzuschalten"
            End If
        End If



        Dim kannBearbeiten As Boolean

        kannBearbeiten = _Beobachter.CanEdit(MeldungBerechtigung, False)
        ' Guests lose editing even when `CanEdit` allows it, and they get a fixed message.
        If kannBearbeiten AndAlso IstGast Then kannBearbeiten = False : MeldungBerechtigung = "Sie besitzen keine Berechtigung, Beobachter zu bearbeiten."

        Dim kannBearbeiten_Namen As Boolean = kannBearbeiten
        If kannBearbeiten_Namen Then
            ' Names are locked for owner 1511. For user and group types they also need the
            ' BirdBase edition and the BirdBase edit right; `Beringer_Fremd` needs only the
            ' edition.
            If _Beobachter.ID_Owner = 1511 Then kannBearbeiten_Namen = False
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.UserOhneBeringerdaten, clsEnums.ePersonentyp.UserMitBeringerdaten, clsEnums.ePersonentyp.Gruppe, clsEnums.ePersonentyp.Beringungsgruppe
                    If Application.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then kannBearbeiten_Namen = False
                    If Application.UserRights.AllowEditBirdBaseOrte = False Then kannBearbeiten_Namen = False
                Case clsEnums.ePersonentyp.Beringer_Fremd
                    If Application.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then kannBearbeiten_Namen = False
            End Select
        End If

        'Ort
        Dim kannBearbeiten_Ort As Boolean = kannBearbeiten
        If kannBearbeiten_Ort Then
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.UserOhneBeringerdaten, clsEnums.ePersonentyp.UserMitBeringerdaten, clsEnums.ePersonentyp.Beringer_Fremd, clsEnums.ePersonentyp.Gruppe, clsEnums.ePersonentyp.Beringungsgruppe
                    If Application.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then kannBearbeiten_Ort = False
            End Select
        End If

        Dim kannBearbeiten_Beringerdaten As Boolean = kannBearbeiten
        ' Ringer data can only be edited for the `UserMitBeringerdaten` type. This check and the
        ' later ones read the form's `ID_Personentyp` rather than the record's.
        If kannBearbeiten_Beringerdaten Then kannBearbeiten_Beringerdaten = ID_Personentyp = clsEnums.ePersonentyp.UserMitBeringerdaten
        If kannBearbeiten_Beringerdaten Then
            If Application.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then kannBearbeiten_Beringerdaten = False
            If Application.UserRights.AllowEditBirdBaseOrte = False Then kannBearbeiten_Beringerdaten = False
        End If


        Dim kannBearbeiten_Verband As Boolean = kannBearbeiten
        ' Association members are editable only for `Verband` and need the BatBase edit right,
        ' with no edition check.
        If kannBearbeiten_Verband Then kannBearbeiten_Verband = ID_Personentyp = clsEnums.ePersonentyp.Verband
        If kannBearbeiten_Verband Then
            If Application.UserRights.AllowEditBatBaseOrte = False Then kannBearbeiten_Verband = False
        End If

        'Personentyp
        Dim kannBearbeiten_PersonenTyp As Boolean = kannBearbeiten
        If kannBearbeiten_PersonenTyp Then
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.UserOhneBeringerdaten, clsEnums.ePersonentyp.UserMitBeringerdaten, clsEnums.ePersonentyp.Gruppe, clsEnums.ePersonentyp.Beringungsgruppe
                    If Application.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then kannBearbeiten_PersonenTyp = False
                    If Application.UserRights.AllowEditBirdBaseOrte = False Then kannBearbeiten_PersonenTyp = False
            End Select
        End If

        'Gruppenmitglieder
        Dim kannBearbeiten_Gruppenmitglieder As Boolean = kannBearbeiten AndAlso (ID_Personentyp = clsEnums.ePersonentyp.Gruppe OrElse ID_Personentyp = clsEnums.ePersonentyp.Beringungsgruppe) AndAlso Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase AndAlso Application.UserRights.AllowEditBirdBaseOrte
        ' With general rights, `buf` collects every locked area. Example: a Gruppe outside the
        ' BirdBase edition locks names, place, type and members, and `TeilrechtGrund` supplies the
        ' edition sentence, giving "BirdBase-Angaben werden … sind hier gesperrt: Name, Anrede,
        ' Vor- und Nachname; E-Mail und Ort; Personentyp; Gruppenmitglieder. Alles Übrige können
        ' Sie ändern."
        If kannBearbeiten Then
            Dim buf = New List(Of String)
            If Not kannBearbeiten_Namen Then buf.Add("Name, Anrede, Vor- und Nachname")
            If Not kannBearbeiten_Ort Then buf.Add("E-Mail und Ort")
            If Not kannBearbeiten_PersonenTyp Then buf.Add("Personentyp")
            If ID_Personentyp = clsEnums.ePersonentyp.UserMitBeringerdaten AndAlso Not kannBearbeiten_Beringerdaten Then buf.Add("Beringerdaten und Lizenzen")
            If (ID_Personentyp = clsEnums.ePersonentyp.Gruppe OrElse ID_Personentyp = clsEnums.ePersonentyp.Beringungsgruppe) AndAlso Not kannBearbeiten_Gruppenmitglieder Then buf.Add("Gruppenmitglieder")
            If ID_Personentyp = clsEnums.ePersonentyp.Verband AndAlso Not kannBearbeiten_Verband Then buf.Add("Mitglieder der Beringergemeinschaft")
            If buf.Count > 0 Then MeldungBerechtigung = $"{TeilrechtGrund()} gesperrt: {String.Join("; ", buf)}. Alles Übrige können Sie ändern."
        ElseIf MeldungBerechtigung.Trim = "" Then
            MeldungBerechtigung = "Sie besitzen keine Berechtigung, diesen Beobachter zu bearbeiten."

        End If

        Me.chkIsVisible.Enabled = kannBearbeiten


        'Zuordnung der Objekteigenschaften nach Kategorien
        Me.txtAnrede.IsReadOnly = Not kannBearbeiten_Namen
        Me.txtBeobachter.IsReadOnly = Not kannBearbeiten_Namen
        Me.txtVorname.IsReadOnly = Not kannBearbeiten_Namen
        Me.txtNachname.IsReadOnly = Not kannBearbeiten_Namen

        Me.txtOrt.IsReadOnly = Not kannBearbeiten_Ort
        Me.txteMail.IsReadOnly = Not kannBearbeiten_Ort

        Me.txtPLZ.IsReadOnly = Not kannBearbeiten
        Me.txtStrasse.IsReadOnly = Not kannBearbeiten

        Me.txtTelefon.IsReadOnly = Not kannBearbeiten
        Me.txtFax.IsReadOnly = Not kannBearbeiten
        Me.txtMobiltelefon.IsReadOnly = Not kannBearbeiten
        Me.txtInstitution.IsReadOnly = Not kannBearbeiten
        Me.txtRegion.IsReadOnly = Not kannBearbeiten
        Me.txtGeburtsdatum.Properties.ReadOnly = Not kannBearbeiten
        Me.txtLand.IsReadOnly = Not kannBearbeiten
        Me.txtOnlineAuskunft.IsReadOnly = Not kannBearbeiten
        Me.txteMailOnlineAuskunft.IsReadOnly = Not kannBearbeiten
        ' Read-only when either the service flag may not be changed or the user cannot edit at
        ' all.
        Me.txtSynchronisation.IsReadOnly = Not Me._Beobachter.CanEditFlagService Or Not kannBearbeiten
        Me.txtSprache.IsReadOnly = Not kannBearbeiten
        Me.txtBemerkung.IsReadOnly = Not kannBearbeiten

        Me.txtPersonentyp.IsReadOnly = Not kannBearbeiten_PersonenTyp

        Me.txtCodeBeringer.IsReadOnly = Not kannBearbeiten_Beringerdaten
        Me.txtBeringerStatus.IsReadOnly = Not kannBearbeiten_Beringerdaten
        Me.txtAktivitaet.IsReadOnly = Not kannBearbeiten_Beringerdaten
        Me.txtMitteilung.IsReadOnly = Not kannBearbeiten
        Me.txtAdressierung.IsReadOnly = Not kannBearbeiten
        Me.txtVerweis.IsReadOnly = Not kannBearbeiten
        Me.txtZentrale.IsReadOnly = Not kannBearbeiten_Beringerdaten

        Me.txtArten.IsReadOnly = Not kannBearbeiten_Beringerdaten
        Me.txtSoftware.IsReadOnly = Not kannBearbeiten_Beringerdaten


        Me.txtAdresseAlternativ.IsReadOnly = Not kannBearbeiten

        Me.txtAnsprechberinger.IsReadOnly = Not kannBearbeiten
        Me.txtBeringergemeinschaft_OLD.IsReadOnly = Not kannBearbeiten
        Me.txtAnsprechberinger_OLD.IsReadOnly = Not kannBearbeiten
        ' Ringing and recovery counts are always read-only; `RefreshData` fills them from the
        ' record's counters.
        Me.txtBeringungen.IsReadOnly = True
        Me.txtWiederfunde.IsReadOnly = True

        'Namenszusatz
        Dim NamenszusatzAnzeigen = (ID_Personentyp = clsEnums.ePersonentyp.Institution)
        itemInstitution.Text = If(NamenszusatzAnzeigen, "&Namenszusatz", "&Institution")
        ' The field is reloaded only when the type crosses the Institution boundary, so a refresh
        ' with unchanged mode keeps whatever the user typed.
        If NamenszusatzAnzeigen <> _InstitutionIstNamenszusatz Then
            txtInstitution.value = If(NamenszusatzAnzeigen, _Beobachter.Namenszusatz, _Beobachter.Institution)
            _InstitutionIstNamenszusatz = NamenszusatzAnzeigen
        End If

        'Knöpfe
        Dim KnoepfeAktivieren = If(DisplayMode = eDisplayMode.BirdBase_Gruppenmitglieder, kannBearbeiten_Gruppenmitglieder, kannBearbeiten_Beringerdaten)
        _cmdEWFAdd.Enabled = KnoepfeAktivieren
        _cmdEWFClear.Enabled = KnoepfeAktivieren
        _cmdEWFRemove.Enabled = KnoepfeAktivieren
        ' Stays tied to the group-member right in every mode; `RefreshDesign` shows it only in
        ' group-member mode.
        _cmdEWFSetAB.Enabled = kannBearbeiten_Gruppenmitglieder

        _cmdLizenzAdd.Enabled = kannBearbeiten_Beringerdaten
        _cmdLizenzClear.Enabled = kannBearbeiten_Beringerdaten
        _cmdLizenzEdit.Enabled = kannBearbeiten_Beringerdaten
        _cmdLizenzRemove.Enabled = kannBearbeiten_Beringerdaten

        If kannBearbeiten_Verband Then
            _cmdBatBaseMitgliederAdd.Enabled = True
            _cmdBatBaseMitgliederRemove.Enabled = True
            _cmdBatBaseMitgliederClear.Enabled = True
        Else
            _cmdBatBaseMitgliederAdd.Enabled = False
            _cmdBatBaseMitgliederRemove.Enabled = False
            _cmdBatBaseMitgliederClear.Enabled = False
        End If

        ' OK and Apply follow only the general right, so a partially locked record can still be
        ' saved.
        With FormFooter
            .OKButtonEnabled = kannBearbeiten
            .ApplyButtonEnabled = kannBearbeiten
        End With

        ' An empty message is passed as the first argument's True case together with the message
        ' and the edit flag.
        KeinRechtAnzeigen(MeldungBerechtigung.Trim = "", MeldungBerechtigung, "", kannBearbeiten)

    End Sub
    ''' <summary>
    ''' Returns the sentence start placed before "gesperrt". It is checked in this order: owner 1511
    ''' first, then the type-specific edition or right, and finally the neutral "Für diesen
    ''' Beobachter".
    ''' </summary>
    Private Function TeilrechtGrund() As String
        If _Beobachter.ID_Owner = 1511 Then Return "Aus dem öffentlichen Verzeichnis übernommen und daher"
        Select Case Me.ID_Personentyp
            ' The BatBase types are checked against the BatBase right only; the other branch
            ' checks the edition before the BirdBase right, so the edition sentence wins when both
            ' fail.
            Case clsEnums.ePersonentyp.Verband, clsEnums.ePersonentyp.BeringerGruppe
                If Application.UserRights.AllowEditBatBaseOrte = False Then Return "Ohne Recht für BatBase-Daten"
            Case clsEnums.ePersonentyp.UserOhneBeringerdaten, clsEnums.ePersonentyp.UserMitBeringerdaten, clsEnums.ePersonentyp.Beringer_Fremd, clsEnums.ePersonentyp.Gruppe, clsEnums.ePersonentyp.Beringungsgruppe
                If Application.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then Return "BirdBase-Angaben werden in der BirdBase-Edition gepflegt und sind hier"
                If Application.UserRights.AllowEditBirdBaseOrte = False Then Return "Ohne Recht für BirdBase-Daten"
        End Select
        Return "Für diesen Beobachter"
    End Function
    ''' <summary>
    ''' Copies the record into the controls. A missing birth date clears the editor. Yes/no flags go
    ''' through `JaNeinWert` into their combos, and `Flag_Service` becomes "1" or "0" for the sync
    ''' combo.
    ''' </summary>
    Public Sub RefreshData()
        With _Beobachter
            Me.txtBemerkung.Value = .Bemerkung
            Me.txtBeobachter.Value = .Beobachter
            Me.txteMail.Value = .eMail
            Me.txtMobiltelefon.Value = .Mobiltelefon
            Me.txtNachname.Value = .Nachname
            Me.txtOrt.Value = .Ort
            Me.txtFax.Value = .Fax
            Me.txtPLZ.Value = .PLZ
            Me.txtStrasse.Value = .Strasse
            Me.txtTelefon.Value = .Telefon
            Me.txtVorname.Value = .Vorname
            Me.txtRegion.Value = .Region
            Me.chkIsVisible.Checked = .Flag_Visible
            Me.txtBeringergemeinschaft_OLD.Value = .Beringergemeinschaft
            Me.txtAnsprechberinger_OLD.Value = .Ansprechberinger
            Me.txtBeringungen.Value = CStr(.Count_BatBase_Beringungen)
            Me.txtWiederfunde.Value = CStr(.Count_BatBase_Wiederfunde)

            Me.txtArten.value = .Arten
            Me.txtSoftware.Value = .Software
            Me.txtAdresseAlternativ.Value = .AdresseAlternativ
            Me.txtCodeBeringer.Value = .Code_Beringer
            Me.txtZentrale.Value = .Zentrale

            If .Gebutsdatum.HasValue Then
                Me.txtGeburtsdatum.EditValue = .Gebutsdatum.Value
            Else
                Me.txtGeburtsdatum.EditValue = Nothing
            End If

            Me.CheckCombo(Me.txtOnlineAuskunft, JaNeinWert(.Flag_OnlineAuskunft))
            Me.CheckCombo(Me.txteMailOnlineAuskunft, JaNeinWert(.Flag_eMail_OnlineAuskunft))

        End With

        'Namenszusatz
        _InstitutionIstNamenszusatz = _Beobachter.ID_Personentyp = clsEnums.ePersonentyp.Institution
        txtInstitution.value = If(_InstitutionIstNamenszusatz, _Beobachter.Namenszusatz, _Beobachter.Institution)

        Me.CheckCombo(Me.txtAnrede, _Beobachter.ID_Anrede)
        Me.CheckCombo(Me.txtPersonentyp, _Beobachter.ID_Personentyp)
        Me.CheckCombo(Me.txtSprache, _Beobachter.ID_Sprache)
        Me.CheckCombo(Me.txtLand, _Beobachter.GUID_Region)
        Me.CheckCombo(Me.txtSynchronisation, IIf(_Beobachter.Flag_Service, "1", "0"))
        ' Runs last so the right-hand panel fills its grids after the record values are in place.
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Widths are remembered before any group changes visibility. Then all four right groups are
    ''' hidden and at most one is shown again; `keinRecht` stays True when none was chosen.
    ''' </summary>
    Public Sub RefreshDesign()
        Me.SpaltenbreitenMerken()

        Dim keinRecht As Boolean = True
        grpBatBase.Visibility = Me.Sichtbarkeit(False)
        grpBirdBase.Visibility = Me.Sichtbarkeit(False)
        grpGruppen.Visibility = Me.Sichtbarkeit(False)
        grpLizenzen.Visibility = Me.Sichtbarkeit(False)
        Select Case Me.DisplayMode
            Case eDisplayMode.Details
                ' In Details mode only BatBase group types and the ringer types get a panel; any
                ' other person type leaves the right side hidden.
                Select Case Me.ID_Personentyp
                    Case clsEnums.ePersonentyp.BeringerGruppe, clsEnums.ePersonentyp.Verband
                        Me.grpBatBase.Visibility = Me.Sichtbarkeit(True)
                        keinRecht = False
                        Me.CheckCombo(Me.txtAnsprechberinger, _Beobachter.GUID_Ansprechberinger)

                        Me.FillGridMitglieder_BatBase()
                    Case clsEnums.ePersonentyp.UserMitBeringerdaten, clsEnums.ePersonentyp.Beringer_Fremd
                        Me.grpBirdBase.Visibility = Me.Sichtbarkeit(True)
                        keinRecht = False
                        Me.CheckCombo(Me.txtBeringerStatus, _Beobachter.ID_BeringerStatus)
                        Me.CheckCombo(Me.txtAktivitaet, _Beobachter.ID_Aktivitaet)
                        Me.CheckCombo(Me.txtMitteilung, _Beobachter.ID_Mitteilung)
                        Me.CheckCombo(Me.txtVerweis, _Beobachter.GUID_VerweisBeobachter)
                        Me.CheckCombo(Me.txtAdressierung, _Beobachter.ID_Adressierung)
                End Select
            Case eDisplayMode.BirdBase_Lizenzen
                Me.grpLizenzen.Visibility = Me.Sichtbarkeit(True)
                keinRecht = False

                FillGridLizenzen()
            Case eDisplayMode.BirdBase_Gruppenmitglieder
                Me.grpGruppen.Text = "Mitglieder"
                Me.grpGruppen.Visibility = Me.Sichtbarkeit(True)
                _cmdEWFSetAB.Visible = True
                keinRecht = False
                Me.FillGridMitglieder_BirdBase()
            Case eDisplayMode.BirdBase_Gruppenzuordnung
                Me.grpGruppen.Text = "Gruppenzuordnung"
                Me.grpGruppen.Visibility = Me.Sichtbarkeit(True)
                _cmdEWFSetAB.Visible = False
                keinRecht = False
                Me.FillGridGruppen_BirdBase()
        End Select

        'Rechts lassen
        Me.grpRechts.Visibility = Me.Sichtbarkeit(Not keinRecht)
        Me.SplitterMitte.Visibility = Me.Sichtbarkeit(Not keinRecht)


        Me.RechteAnsichtenOrdnen()
        'Resize nach Anzeigen von rechter Seite
        Me.SpaltenGrenzenSetzen()
        ' Metrics and stored widths are applied only once a window handle exists; before that,
        ' `OnShown` performs the same three steps.
        If Me.IsHandleCreated Then
            Me.ApplyLayoutMetrics()
            Me.SpaltenbreitenHerstellen()
        End If

        _cmdDetailMode.Visible = False
        Select Case Me.ID_Personentyp
            Case clsEnums.ePersonentyp.UserMitBeringerdaten
                Me._cmdDetailMode.Visible = True
        End Select

        ' The public-directory button is visible only while `_ID_Beobachter` is 0.
        _cmdAddBeobachterPublicDirectory.Visible = If(_ID_Beobachter = 0, True, False)

    End Sub
    ''' <summary>
    ''' Finds the first group whose visibility is `Always`. If none is found, nothing is reordered.
    ''' </summary>
    Private Sub RechteAnsichtenOrdnen()
        Dim alle = New DevExpress.XtraLayout.LayoutControlGroup() {grpBirdBase, grpBatBase, grpLizenzen, grpGruppen}

        Dim FindeSichtbarkeit_Ausloeser = alle.FirstOrDefault(Function(g) g.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always)
        If FindeSichtbarkeit_Ausloeser Is Nothing Then Exit Sub

        'Anordnung der nicht sichtbaren angleichen
        LayoutMain.BeginUpdate()
        ' `EndUpdate` sits in `Finally`, so layout updating resumes even if moving a group throws.
        Try
            For Each Gruppe In alle
                Gruppe.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Next

            'Reihenfolge richten
            For Each Gruppe In alle
                If Gruppe Is FindeSichtbarkeit_Ausloeser Then Continue For
                ' Each other group is placed at the bottom of the visible group. The last loop
                ' then leaves only that group shown.
                Gruppe.Move(FindeSichtbarkeit_Ausloeser, DevExpress.XtraLayout.Utils.InsertType.Bottom)
            Next

            'Alles fertig ausblenden
            For Each Gruppe In alle
                Gruppe.Visibility = Me.Sichtbarkeit(Gruppe Is FindeSichtbarkeit_Ausloeser)
            Next

        Finally
            LayoutMain.EndUpdate()
        End Try

    End Sub
    ''' <summary>
    ''' Shows the group whose `Name` equals `Gruppenname`. If no name matches, the right pane is
    ''' still shown but empty, and `RechteAnsichtenOrdnen` returns early.
    ''' </summary>
    Public Sub RechteAnsichtZeigen(ByVal Gruppenname As String)
        'Linkes lassen
        'Visible ist nicht das Richtige, sonst wird auf die Gruppengröße umverändert.
        Me.SpaltenbreitenMerken()

        Dim Gruppen = New DevExpress.XtraLayout.LayoutControlGroup() {grpBirdBase, grpBatBase, grpLizenzen, grpGruppen}
        For Each Gruppe In Gruppen
            Gruppe.Visibility = Me.Sichtbarkeit(Gruppe.Name = Gruppenname)
        Next

        'Rechts lassen
        Me.grpRechts.Visibility = Me.Sichtbarkeit(True)
        Me.SplitterMitte.Visibility = Me.Sichtbarkeit(True)

        Me.RechteAnsichtenOrdnen()
        'Resize nach Anzeigen von rechter Seite
        Me.SpaltenGrenzenSetzen()
        If Me.IsHandleCreated Then
            Me.ApplyLayoutMetrics()
            Me.SpaltenbreitenHerstellen()
        End If

    End Sub
    ''' <summary>
    ''' Uses the stored `_BreiteRechts` when positive; otherwise takes 540/1160 of the design width,
    ''' e.g. 1160 → 540 and 1000 → 465.5, rounded to 466.
    ''' </summary>
    Private Function BreiteRechtsSoll() As Integer
        If _BreiteRechts > 0 Then Return _BreiteRechts
        Return CInt(MyBase.Entwurfsgroesse.Width * 540 / 1160)
    End Function

    ''' <summary>
    ''' The handle exists once the form is shown, so the width steps skipped in `RefreshDesign` run
    ''' here. `_Angezeigt` is set only after they are done.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)

        SpaltenGrenzenSetzen()
        ApplyLayoutMetrics()
        SpaltenbreitenHerstellen()

        _Angezeigt = True
    End Sub
    ''' <summary>
    ''' Scales `cEntwurfsbreiteLinks` from a 1160-wide design to the actual design width.
    ''' </summary>
    Private Function LinksMindestbreite() As Integer
        Return CInt(MyBase.Entwurfsgroesse.Width * cEntwurfsbreiteLinks / 1160)
    End Function
    ''' <summary>
    ''' Half of the default right-side share, e.g. 270 for a design width of 1160.
    ''' </summary>
    Private Function RechtsMindestbreite() As Integer
        Return CInt(MyBase.Entwurfsgroesse.Width * 540 / 1160 / 2)
    End Function
    ''' <summary>
    ''' Computes `Mindestbreite` for the form. With the right pane hidden, the measured left margin
    ''' `_ZuschlagLinks` is refreshed, and it narrows the minimum width of `itemBemerkung`.
    ''' </summary>
    Private Sub SpaltenGrenzenSetzen()
        Dim rechteSichtbar As Boolean = (Me.grpRechts.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always)
        If rechteSichtbar = False AndAlso MyBase.IsHandleCreated Then
            ' Measures only while the layout is at least its root minimum width. A value is
            ' accepted only when it lies strictly between 0 and the client width, e.g. client 900
            ' and left group 860 give 40.
            If LayoutMain.Width >= Root.MinSize.Width Then
                Dim Zuschlag As Integer = MyBase.ClientSize.Width - grpLinks.Width
                If Zuschlag > 0 AndAlso Zuschlag < MyBase.ClientSize.Width Then _ZuschlagLinks = Zuschlag
            End If
        End If

        If MyBase.Entwurfsgroesse.Width > 0 Then
            If _ZuschlagLinks > 0 Then Me.ItemMindestbreiteSetzen(itemBemerkung, grpLinks, LinksMindestbreite() - _ZuschlagLinks)
            Me.ItemMindestbreiteSetzen(Me.itemLizenzen, grpLizenzen, RechtsMindestbreite)
            Me.ItemMindestbreiteSetzen(Me.itemGruppen, grpGruppen, RechtsMindestbreite)
        End If

        Dim LinksBreiteSoll As Integer
        If rechteSichtbar Then
            ' With the right pane shown, the minimum is the left minimum plus the splitter plus
            ' the larger of the right minimum and the pane's own minimum.
            LinksBreiteSoll = LinksMindestbreite() + Me.SplitterMitte.Width + Math.Max(RechtsMindestbreite, Me.grpRechts.MinSize.Width)
        Else
            LinksBreiteSoll = LinksMindestbreite()
        End If

        Dim RechteBreite As Integer = 0
        ' The root minimum plus the client area outside `LayoutMain`. This stays 0 before the
        ' handle exists, leaving only the computed left and right widths.
        If MyBase.IsHandleCreated Then RechteBreite = (Me.Root.MinSize.Width + (MyBase.ClientSize.Width - LayoutMain.Width))

        MyBase.Mindestbreite = Math.Max(LinksBreiteSoll, RechteBreite)
    End Sub

End Class
End Namespace
