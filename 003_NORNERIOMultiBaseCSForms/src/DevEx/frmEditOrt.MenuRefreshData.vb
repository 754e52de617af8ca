' Drives the ribbon of the location editor form and loads the selected location into its controls.
' Menu_Clicked is the single click handler: it maps the clicked item to an identifier and then
' calls an action, flips a detail-panel flag, or toggles and persists a view option. When it
' toggles an option, it first saves pending edits, clears the matching _DataLoaded_* flag and
' refreshes the layout and buttons. The three popup handlers set checkmarks from the same options
' whenever a submenu opens. RefreshData fills the base data on every call and fills the other
' sections only while their layout groups are visible; each loader skips its work once its flag is
' set, so clearing a flag is the way to force a reload.
Imports System.Text

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Imports DevExpress.XtraBars

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Controls"

#End Region


#Region "Private"

#Region "Geometrie"


#End Region

#Region "Habitat / FFH / Monitoring"

#End Region

#End Region

#Region "Dialogsteuerung"

#Region "Buttons aufbauen"

    ''' <summary>
    ''' Sets the state of the "official location" ribbon button from the location's owner and from
    ''' the current user's owner and rights. The result is a visible checked button when the
    ''' location has an owner, and a usually hidden unchecked one when it has none.
    ''' </summary>
    Private Sub RefreshButtons_OffiziellerOrt()
        ' With a blank or whitespace-only location GUID there is no location to describe, so the
        ' button is left as it is.
        If _GUID_Ort.Trim = "" Then Exit Sub

        ' isrecht is True only when the user belongs to an owner (ID_Owner > 0) and holds the
        ' Icon_Ort_Offiziell_Status right. If() evaluates lazily, so HasRights is not consulted
        ' for users without an owner.
        Dim isrecht As Boolean = If(_App.UserRights.ID_Owner > 0, (_App.User.HasRights(eUserRights.Icon_Ort_Offiziell_Status)), False)

        ' Sets the default indexed property of _OrtRibbon for this button before either branch
        ' applies its specific settings.
        _OrtRibbon(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = True
        ' A location with ID_Owner > 0 counts as official. Any ID_Owner of 0 or below falls into
        ' the Else branch.
        If Me.Ort.ID_Owner > 0 Then
            _OrtRibbon.Angehakt(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = True
            _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = True
            _OrtRibbon.Beschriftung(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = "Offizieller Ort" & vbNewLine & "aktiv"
            ' The tooltip names the owner, looked up in the memory data by the owner ID as a
            ' string and in German. For example, ID_Owner 7 is looked up with the key "7".
            _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = "Offizieller Ort (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(Me.Ort.ID_Owner), clsEnums.eSprache.de_DE) & ")"
            _OrtRibbon.KurzhilfeSymbolSetzen(clsOrtRibbon.eOrtRibbon.Offiziell_Ort, _App.NetObjects.RessourcenFiles.GetImage(eIcons32.Ort_Offiziell_32))
            ' Only a user with the right who belongs to the same owner gets the "switch off"
            ' tooltip. Everyone else keeps the tooltip that names the owner.
            If isrecht Then
                If Me.Ort.ID_Owner = _App.UserRights.ID_Owner OrElse Me.Ort.ID_Owner = 0 Then
                    _OrtRibbon.Angehakt(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = True
                    _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = "Hier klicken, um den Status Offizieller Ort für den Ort auszuschalten."
                End If
            End If
        Else
            ' A non-official location starts with a hidden, unchecked button whose caption reads
            ' "nicht aktiv".
            _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = False
            _OrtRibbon.Angehakt(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = False
            _OrtRibbon.Beschriftung(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = "Offizieller Ort" & vbNewLine & "nicht aktiv"
            _OrtRibbon.Kurzhilfetext(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = "Hier klicken, um den Status Offizieller Ort für den Ort einzuschalten."
            _OrtRibbon.KurzhilfeSymbolSetzen(clsOrtRibbon.eOrtRibbon.Offiziell_Ort, _App.NetObjects.RessourcenFiles.GetImage(eIcons32.Ort_Offiziell_32))
            ' The button is shown only to a user with the right, and only when the owners match or
            ' the location has no owner. For example, a location with ID_Owner 0 and a user of
            ' owner 3 who holds the right gives a visible button. A user with no owner has isrecht
            ' False, so the button stays hidden.
            If isrecht Then
                If Me.Ort.ID_Owner = _App.UserRights.ID_Owner OrElse Me.Ort.ID_Owner = 0 Then
                    _OrtRibbon.Sichtbar(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = True
                End If
            End If
        End If

    End Sub

#End Region

#Region "Routinen zur Steuerung der Menueleiste"

    ''' <summary>
    ''' Handles every ribbon item click by dispatching on the identifier that _OrtRibbon derives
    ''' from the sender and event args.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Closes open combo dropdowns first so that no pending dropdown state interferes with the
        ' action that follows.
        Me.CloseCombos()

        Select Case _OrtRibbon.KennungVon(sender, e)

            Case clsOrtRibbon.eOrtRibbon.Geom_FundpunktMap
                Me.SetFundpunktMap()


            Case clsOrtRibbon.eOrtRibbon.Geom_Raster
                Me.ShowRasterAssistent()

            Case clsOrtRibbon.eOrtRibbon.Geom_Hoehe
                Me.CalcHoehe()

            Case clsOrtRibbon.eOrtRibbon.Geom_CoordsPaste
                Me.CoordsPaste()

            Case clsOrtRibbon.eOrtRibbon.Geom_ClearGeometry
                Me.ClearGeometry()

            Case clsOrtRibbon.eOrtRibbon.Geom_ClearKoordinaten
                Me.ClearKoordinates()

            Case clsOrtRibbon.eOrtRibbon.Geom_SetGeometryShape
                Me.SetGeometryShape()

            Case clsOrtRibbon.eOrtRibbon.Geom_SetGeometryGPX
                Me.SetGeometryGPX()

            Case clsOrtRibbon.eOrtRibbon.Geom_SetGeometryMap
                Me.SetGeometryMap()

            Case clsOrtRibbon.eOrtRibbon.Geom_Copy
                Me.Ort_Copy()

            Case clsOrtRibbon.eOrtRibbon.Geom_GotoOriginal
                Me.GotoOriginal()

            Case clsOrtRibbon.eOrtRibbon.Geom_GotoCopy
                Me.GotoCopy()

            Case clsOrtRibbon.eOrtRibbon.Geom_LockStatus
                Me.SetLockStatus()

            ' Toggles the official status. Its button state comes from
            ' RefreshButtons_OffiziellerOrt, and RefreshButtons at the end of this handler updates
            ' the buttons again.
            Case clsOrtRibbon.eOrtRibbon.Offiziell_Ort
                Me.SetOffiziellItem()


                ' -----------------------------------------------------------------------------

            Case clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Show
                ' The view cases only flip flags on this form or on Gebiete_Details.
                ' Handler_AnsichtZusatzfelder_Popup reads these same flags back as checkmarks.
                Me.IsShowZusatzfelder = Not (Me.IsShowZusatzfelder)

            Case clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Files
                Me.Gebiete_Details.IsShowFiles = Not (Me.Gebiete_Details.IsShowFiles)

            Case clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_GeographischeElemente
                Me.Gebiete_Details.IsShowGeographischeElemente = Not (Me.Gebiete_Details.IsShowGeographischeElemente)

            Case clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_KorrekturElemente
                Me.Gebiete_Details.IsShowKorrekturElemente = Not (Me.Gebiete_Details.IsShowKorrekturElemente)

            Case clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Map
                Me.Gebiete_Details.IsShowMap = Not (Me.Gebiete_Details.IsShowMap)

            Case clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Ortsdaten
                Me.Gebiete_Details.IsShowOrtsdatenOrDetails = Not (Me.Gebiete_Details.IsShowOrtsdatenOrDetails)

                ' -----------------------------------------------------------------------------

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Betreuer

                ' Every "weitere Daten" and "weitere Objekte" case saves unsaved edits before
                ' changing the layout. If CanStore refuses, the whole handler exits: the option
                ' stays unchanged and the final RefreshButtons is skipped.
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                ' The option is flipped and persisted at once through Store, so the choice lives
                ' in the application options rather than in this form.
                _App.Optionen.ViewControlSettingsOrte.IsBetreuer = Not (_App.Optionen.ViewControlSettingsOrte.IsBetreuer)
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' Clearing this flag makes the next RefreshData_WeitereDaten reload all enabled
                ' fields, including one that has just been switched on. Without it, that loader
                ' would return early and the new field would stay empty.
                _DataLoaded_WeitereDaten = False
                ' The list of areas is refreshed first, then the design and then the buttons, so
                ' that layout and buttons match the toggled option.
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            ' Same save, toggle, persist and reload sequence as the Betreuer case, applied to the
            ' Biberrevierdetail option.
            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Biberrevierdetail

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail = Not (_App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Eigentuemer

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsEigentuemer = Not (_App.Optionen.ViewControlSettingsOrte.IsEigentuemer)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Einzugsgebiet

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet = Not (_App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Gewaesser

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsGewaesser = Not (_App.Optionen.ViewControlSettingsOrte.IsGewaesser)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Gewaessertyp

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsGewaessertyp = Not (_App.Optionen.ViewControlSettingsOrte.IsGewaessertyp)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            ' Validity dates use the same sequence. Their two date fields are filled by
            ' RefreshData_WeitereDaten only while this option is on.
            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Gueltigkeit

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit = Not (_App.Optionen.ViewControlSettingsOrte.IsGueltigkeit)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Kastennummer

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsKastennummer = Not (_App.Optionen.ViewControlSettingsOrte.IsKastennummer)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Kastentyp

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsKastentyp = Not (_App.Optionen.ViewControlSettingsOrte.IsKastentyp)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Landschaftstyp

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp = Not (_App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Naturraum

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsNaturraum = Not (_App.Optionen.ViewControlSettingsOrte.IsNaturraum)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Ortsstatus

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsOrtsstatus = Not (_App.Optionen.ViewControlSettingsOrte.IsOrtsstatus)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Paechter

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsPaechter = Not (_App.Optionen.ViewControlSettingsOrte.IsPaechter)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            ' Synchronisation and Schutzwuerdigkeit are boolean flags of the location. They are
            ' loaded as "1"/"0" strings when shown.
            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Synchronisation

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsSynchronisation = Not (_App.Optionen.ViewControlSettingsOrte.IsSynchronisation)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereDaten_Schutzwuerdigkeit

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit = Not (_App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit)
                _App.Optionen.ViewControlSettingsOrte.Store()
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

                ' -----------------------------------------------------------------------------

            Case clsOrtRibbon.eOrtRibbon.WeitereObjekte_Dokumentation

                ' The "weitere Objekte" cases toggle ViewSettings instead of
                ' ViewControlSettingsOrte and clear no _DataLoaded flag here.
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteTimeLine = Not _App.Optionen.ViewSettings.IsShowGebieteTimeLine
                _App.Optionen.ViewSettings.Store()
                ' The sub-panel receives the current location only when it is being switched on.
                ' When it is switched off, its Ort is left untouched.
                If _App.Optionen.ViewSettings.IsShowGebieteTimeLine Then
                    Me.Gebiete_TimeLine.Ort = Me.Ort
                End If
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereObjekte_GKM

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = Not _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme
                _App.Optionen.ViewSettings.Store()
                If _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme Then
                    Me.Gebiete_Journal.Ort = Me.Ort
                End If
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereObjekte_ShapeData

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteShapeData = Not _App.Optionen.ViewSettings.IsShowGebieteShapeData
                _App.Optionen.ViewSettings.Store()
                If _App.Optionen.ViewSettings.IsShowGebieteShapeData Then
                    Me.Gebiete_ShapeData.Ort = Me.Ort
                End If
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereObjekte_Regionen

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteRegionen = Not _App.Optionen.ViewSettings.IsShowGebieteRegionen
                _App.Optionen.ViewSettings.Store()
                If _App.Optionen.ViewSettings.IsShowGebieteRegionen Then
                    Me.Gebiete_Regionen.Ort = Me.Ort
                End If
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereObjekte_Habitat

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                ' Habitat and FFH monitoring do not assign Ort to a panel. Instead they clear
                ' their own loaded flag, so their data is read again.
                _App.Optionen.ViewSettings.IsShowGebieteHabitat = Not _App.Optionen.ViewSettings.IsShowGebieteHabitat
                _App.Optionen.ViewSettings.Store()
                _DataLoaded_Habitatdaten = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

            Case clsOrtRibbon.eOrtRibbon.WeitereObjekte_FFHMonitoring

                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                ' Same pattern as the habitat case, here for the FFH monitoring option and
                ' _DataLoaded_FFHMonitoring.
                _App.Optionen.ViewSettings.IsShowGebieteFFH = Not _App.Optionen.ViewSettings.IsShowGebieteFFH
                _App.Optionen.ViewSettings.Store()
                _DataLoaded_FFHMonitoring = False
                Me.RefreshListBereiche()
                Me.RefreshDesign()
                Me.RefreshButtons()

        End Select

        ' Runs after every case that completes, including the pure action and view cases that do
        ' not refresh the buttons themselves. The option cases therefore run RefreshButtons twice.
        Me.RefreshButtons()

    End Sub


    ''' <summary>
    ''' Sets the checkmarks of the "weitere Objekte" submenu from the persisted ViewSettings when it
    ''' opens. The menu then reflects the stored options even if they were changed elsewhere.
    ''' </summary>
    Private Sub Handler_Bereiche_Popup(sender As Object, e As EventArgs)

        With _OrtRibbon
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereObjekte_Habitat) = _App.Optionen.ViewSettings.IsShowGebieteHabitat
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereObjekte_Dokumentation) = _App.Optionen.ViewSettings.IsShowGebieteTimeLine
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereObjekte_GKM) = _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereObjekte_FFHMonitoring) = _App.Optionen.ViewSettings.IsShowGebieteFFH
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereObjekte_Regionen) = _App.Optionen.ViewSettings.IsShowGebieteRegionen
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereObjekte_ShapeData) = _App.Optionen.ViewSettings.IsShowGebieteShapeData
        End With

    End Sub
    ''' <summary>
    ''' Sets the checkmarks of the "weitere Daten" submenu from ViewControlSettingsOrte. It covers
    ''' the same fifteen options that Menu_Clicked toggles.
    ''' </summary>
    Private Sub Handler_WeitereDaten_Popup(sender As Object, e As EventArgs)

        With _OrtRibbon

            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Betreuer) = _App.Optionen.ViewControlSettingsOrte.IsBetreuer
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Biberrevierdetail) = _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Eigentuemer) = _App.Optionen.ViewControlSettingsOrte.IsEigentuemer
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Einzugsgebiet) = _App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Gewaesser) = _App.Optionen.ViewControlSettingsOrte.IsGewaesser
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Gewaessertyp) = _App.Optionen.ViewControlSettingsOrte.IsGewaessertyp
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Gueltigkeit) = _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Kastennummer) = _App.Optionen.ViewControlSettingsOrte.IsKastennummer
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Kastentyp) = _App.Optionen.ViewControlSettingsOrte.IsKastentyp
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Landschaftstyp) = _App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Naturraum) = _App.Optionen.ViewControlSettingsOrte.IsNaturraum
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Ortsstatus) = _App.Optionen.ViewControlSettingsOrte.IsOrtsstatus
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Paechter) = _App.Optionen.ViewControlSettingsOrte.IsPaechter
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Synchronisation) = _App.Optionen.ViewControlSettingsOrte.IsSynchronisation
            .Angehakt(clsOrtRibbon.eOrtRibbon.WeitereDaten_Schutzwuerdigkeit) = _App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit

        End With

    End Sub

    ''' <summary>
    ''' Sets the view submenu from the current Gebiete_Details flags and hides entries for modules
    ''' that are not available.
    ''' </summary>
    Private Sub Handler_AnsichtZusatzfelder_Popup(sender As Object, e As EventArgs)

        With _OrtRibbon

            .Angehakt(clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Ortsdaten) = Me.Gebiete_Details.IsShowOrtsdatenOrDetails
            .Angehakt(clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_GeographischeElemente) = Me.Gebiete_Details.IsShowGeographischeElemente
            .Angehakt(clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Map) = Me.Gebiete_Details.IsShowMap
            .Angehakt(clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Files) = Me.Gebiete_Details.IsShowFiles

            ' The files entry is hidden when the admin settings exclude the pictures-and-documents
            ' module.
            .Sichtbar(clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_Files) = (Not _App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente)
            ' The correction entry is visible only when the application type is above Applikation
            ' in the enum order and the correction-list module is not excluded. Its checkmark is
            ' still set when it is hidden.
            .Sichtbar(clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_KorrekturElemente) = (_App.Version.AppType > eAppType.Applikation) AndAlso (Not _App.Optionen.AdminSettings.ExcludeModul_Korrekturliste)
            .Angehakt(clsOrtRibbon.eOrtRibbon.AnsichtZusatzfelder_KorrekturElemente) = Me.Gebiete_Details.IsShowKorrekturElemente

        End With

    End Sub


#End Region

#Region "Navigation Original / Kopie"

    ''' <summary>
    ''' Wechselt zur Kopie des aktuellen Ortes
    ''' </summary>
    Private Sub GotoCopy()

        ' Nothing happens when no location is loaded or it has no copy. Switching happens solely
        ' by assigning GUID_Ort.
        If Me.Ort Is Nothing Then Exit Sub
        If Me.Ort.GUID_Ort_Copy.Trim = "" Then Exit Sub

        Me.GUID_Ort = Me.Ort.GUID_Ort_Copy

    End Sub

    ''' <summary>
    ''' Wechselt zum Original des aktuellen Ortes
    ''' </summary>
    Private Sub GotoOriginal()

        ' Mirror of GotoCopy: an empty original GUID means the location is not a copy, so no
        ' navigation takes place.
        If Me.Ort Is Nothing Then Exit Sub
        If Me.Ort.GUID_Ort_Original.Trim = "" Then Exit Sub

        Me.GUID_Ort = Me.Ort.GUID_Ort_Original

    End Sub

#End Region

#End Region

#Region "Standardroutinen zum Aufbau / Anzeigen der Daten"

    ''' <summary>
    ''' Bereitet das Anzeigen des ausgewählten Ortes vor
    ''' </summary>
    Private Sub RefreshData()

        ' The base data is requested on every call. Each section loader returns early once its
        ' data is loaded, so repeated calls are cheap.
        RefreshData_Grunddaten()

        ' Hidden sections are not loaded and their flags stay False. They are filled on a later
        ' RefreshData call once their layout group becomes visible.
        If Me.layWeitereDaten.Visible Then
            RefreshData_WeitereDaten()
        End If

        If Me.layHabitatdaten.Visible Then
            RefreshData_Habitatdaten()
        End If

        If Me.layFFHMonitoring.Visible Then
            RefreshData_FFHMonitoring()
        End If

    End Sub

    ''' <summary>
    ''' Copies the base fields of Ort into the form controls and resets the pending geometry edits.
    ''' It runs once until _DataLoaded_Grunddaten is cleared, which this code does not do.
    ''' </summary>
    Private Sub RefreshData_Grunddaten()

        Dim sb_LAEA As New StringBuilder

        ' Once the base data is loaded, later calls do nothing.
        If _DataLoaded_Grunddaten Then Exit Sub

        ' Without a connection object the method exits before setting the flag, so a later call
        ' tries again.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' Any state other than Open leads to an Open call before the fill routines query the
        ' database.
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

        ' Without a location the flag also stays False, so data is loaded once Ort is set.
        If Ort Is Nothing Then Exit Sub

        With Ort

            Me.txtOrtsbezeichnung.Value = .Ortsbezeichnung
            Me.txtSynonyme.Value = .Synonyme
            Me.txtBemerkung.Value = .Bemerkung
            Me.txtNummer.Value = .Nummer

            ' The height is shown only when the IsNumber check on NZ(.Hoehe, "") passes, and 0 is
            ' shown as empty. For example, Hoehe 412 shows "412", while Hoehe 0 shows "".
            If IsNumber(NZ(.Hoehe, "")) Then
                Me.txtHoehe.Value = CStr(.Hoehe.Value)
                If Me.txtHoehe.Value = "0" Then Me.txtHoehe.Value = ""
            Else
                Me.txtHoehe.Value = ""
            End If

            ' The MTB text is built only for MTB > 0. For example, MTB 5432 with raster "12" gives
            ' "5432 / <MTBQ_Text> / 12", and a blank raster drops the last part.
            If .MTB.HasValue AndAlso .MTB.Value > 0 Then
                If Not (.Raster.Trim() = "") Then
                    Me.txtMTB.Value = CStr(.MTB.Value) & " / " & .MTBQ_Text & " / " & CStr(.Raster.Trim)
                Else
                    Me.txtMTB.Value = CStr(.MTB.Value) & " / " & .MTBQ_Text
                End If
            Else
                Me.txtMTB.Value = ""
            End If

            ' The LAEA text starts with the LAEA10 cell name, then adds " / raster" if the raster
            ' is not blank and " / LAEA1 name" if LAEA1CellCode > 0. A LAEA1 code alone, without a
            ' LAEA10 code, is not shown.
            If .LAEACellCode.HasValue AndAlso .LAEACellCode.Value > 0 Then
                sb_LAEA.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(CType(.LAEACellCode, Int32)))
                If .LAEARaster.Trim() <> "" Then
                    sb_LAEA.Append(" / " & .LAEARaster)
                End If

                If .LAEA1CellCode.HasValue AndAlso .LAEA1CellCode.Value > 0 Then
                    sb_LAEA.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(CType(.LAEA1CellCode, Int32)))
                End If

                Me.txtLAEA.Value = sb_LAEA.ToString
            Else
                Me.txtLAEA.Value = ""
            End If

            ' The combos receive their IDs as strings.
            Me.FuelleToleranz(CStr(.ID_Toleranz))
            Me.FuelleQualitaet(CStr(.ID_Qualitaet))
            ' The Stidda edition skips the biotope and region fields, so they keep whatever they
            ' held before.
            If _App.Version.AppEdition <> eAppEdition.Stidda Then
                Me.FuelleBiotop(.Biotop)
                Me.FuelleRegion(.Region)
            End If

            ' Stores the location's current geometry and find point in form fields next to the
            ' pending-edit fields reset below.
            _OldGeometry = .Geometry
            _OldFundpunkt = .Fundpunkt

        End With

        ' Discards any pending coordinate or geometry edits, so nothing left from a previous
        ' location is carried into this one.
        _DeleteCoords = False
        _DeleteGeometry = False
        _NewGeometry = Nothing
        _NewX = 0
        _NewY = 0

        ' Runs after the reset, so the geometry display starts from the cleared edit state.
        RefreshGeometryData()



        ' Set only at the end, so every early exit above leaves the base data marked as not
        ' loaded.
        _DataLoaded_Grunddaten = True

    End Sub

    ''' <summary>
    ''' Fills only the "weitere Daten" fields whose options are enabled. Disabled fields are not
    ''' touched and keep their previous contents until the option is turned on and the flag is
    ''' cleared.
    ''' </summary>
    Private Sub RefreshData_WeitereDaten()

        If _DataLoaded_WeitereDaten Then Exit Sub

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

        If Ort Is Nothing Then Exit Sub

        With Ort

            If _App.Optionen.ViewControlSettingsOrte.IsBetreuer Then
                Me.FuelleBetreuer(.GUID_Betreuer)
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail Then
                Me.FuelleBiberrevierdetail(CStr(.ID_Biberrevierdetail))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsEigentuemer Then
                Me.FuelleEigentuemer(.GUID_Eigentuemer)
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet Then
                Me.FuelleEinzugsgebiet(CStr(.ID_Einzugsgebiet))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsGewaesser Then
                Me.FuelleGewaesser(.Gewaesser)
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsGewaessertyp Then
                Me.FuelleGewaessertyp(CStr(.ID_Gewaessertyp))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsKastentyp Then
                Me.FuelleKastentyp(CStr(.ID_Kastentyp))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp Then
                Me.FuelleLandschaftstyp(CStr(.ID_Landschaftstyp))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsNaturraum Then
                Me.FuelleNaturraum(CStr(.ID_Naturraum))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsOrtsstatus Then
                Me.FuelleOrtsstatus(CStr(.ID_Status))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsPaechter Then
                Me.FuellePaechter(.GUID_Paechter)
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsSynchronisation Then
                ' Boolean flags are passed to the fill routines as "1" for True and "0" for False.
                Me.FuelleSynchronisation(CStr(IIf(.Flag_Service, "1", "0")))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit Then
                Me.FuelleSchutzwuerdigkeit(CStr(IIf(.Flag_Schutzwuerdigkeit, "1", "0")))
            End If

            If _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit Then
                ' A missing date sets EditValue to Nothing, so a date from a previously shown
                ' location does not remain.
                If .Gueltig_Ab.HasValue Then
                    Me.txtGueltigAb.EditValue = .Gueltig_Ab.Value
                Else
                    Me.txtGueltigAb.EditValue = Nothing
                End If

                If .Gueltig_Bis.HasValue Then
                    Me.txtGueltigBis.EditValue = .Gueltig_Bis.Value
                Else
                    Me.txtGueltigBis.EditValue = Nothing
                End If

            End If

            If _App.Optionen.ViewControlSettingsOrte.IsKastennummer Then
                ' Same rule as the height: a value that passes the IsNumber check is shown, and 0
                ' is shown as empty.
                If IsNumber(NZ(.KastenNummer, "")) Then
                    Me.txtKastennummer.Value = CStr(.KastenNummer.Value)
                    If Me.txtKastennummer.Value = "0" Then Me.txtKastennummer.Value = ""
                Else
                    Me.txtKastennummer.Value = ""
                End If
            End If

        End With

        ' Marks the section as loaded. Menu_Clicked clears this flag whenever a "weitere Daten"
        ' option is toggled.
        _DataLoaded_WeitereDaten = True

    End Sub

#End Region


End Class
End Namespace
