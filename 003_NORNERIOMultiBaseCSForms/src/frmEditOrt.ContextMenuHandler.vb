' Drives the context menus of the place-editing form: it syncs check marks when a view menu opens,
' turns a clicked item into an action chosen by the integer in its Tag, and opens a date picker
' just below a date field. Menu_Clicked is the central path: it closes every combo popup, works
' out a command number from the sender's Tag, then calls a form method, toggles a Gebiete_Details
' panel flag, writes a date field, or flips a stored view option and rebuilds the layout. The
' option toggles keep one order: save pending edits if allowed, flip and store the option, mark
' data for reload or hand over the current Ort, then refresh areas, design and buttons. Date
' fields are written here only as "dd.MM.yyyy" text or as an empty string.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditOrt
    Inherits KryptonForm

#Region " ConextMenu-Static "

#End Region

#Region " ConextMenu-Handler "

    ''' <summary>
    ''' Runs as the Zusatzfelder view menu opens and copies each Gebiete_Details visibility flag
    ''' into the matching item's Checked state, so the marks match the toggles that Menu_Clicked
    ''' performs. The opening itself is never cancelled.
    ''' </summary>
    Private Sub Handler_ContextMenu_AnsichtZusatzfelder_Opening(sender As System.Object, e As CancelEventArgs)
        ' A sender that is not a ContextMenuStrip leaves every item untouched.
        If Not TypeOf (sender) Is ContextMenuStrip Then Exit Sub
        Dim ContentMenu As ContextMenuStrip = CType(sender, ContextMenuStrip)

        Dim ButMenuItem As ToolStripMenuItem

        ' Items are looked up by key, so an item's Name must equal the constant's text; when no
        ' item has that key the lookup gives Nothing and the next line skips it.
        ButMenuItem = CType(ContentMenu.Items(cCMenu_AnsichtZusatzfelder_Ortsdaten.ToString), ToolStripMenuItem)
        If Not ButMenuItem Is Nothing Then ButMenuItem.Checked = Gebiete_Details.IsShowOrtsdatenOrDetails

        ' Each lookup below follows the same pattern, one flag per item, each with its own Nothing
        ' check.
        ButMenuItem = CType(ContentMenu.Items(cCMenu_AnsichtZusatzfelder_GeographischeElemente.ToString), ToolStripMenuItem)
        If Not ButMenuItem Is Nothing Then ButMenuItem.Checked = Gebiete_Details.IsShowGeographischeElemente

        ButMenuItem = CType(ContentMenu.Items(cCMenu_AnsichtZusatzfelder_Map.ToString), ToolStripMenuItem)
        If Not ButMenuItem Is Nothing Then ButMenuItem.Checked = Gebiete_Details.IsShowMap

        ButMenuItem = CType(ContentMenu.Items(cCMenu_AnsichtZusatzfelder_Files.ToString), ToolStripMenuItem)
        If Not ButMenuItem Is Nothing Then ButMenuItem.Checked = Gebiete_Details.IsShowFiles

        ButMenuItem = CType(ContentMenu.Items(cCMenu_AnsichtZusatzfelder_KorrekturElemente.ToString), ToolStripMenuItem)
        If Not ButMenuItem Is Nothing Then
            ' The correction-elements item is shown only for application types ranked above the
            ' Biotop type, but its check state is still synced, so it is correct if the item
            ' becomes visible.
            ' set aside: clsVersionsManager is declared nowhere: ButMenuItem.Visible = (_App.Version.AppType > clsVersionsManager.cAppTypeDefinition.AppTypeBiotop)
            ButMenuItem.Checked = Gebiete_Details.IsShowKorrekturElemente
        End If

    End Sub

    ''' <summary>
    ''' Calls ClosePopup(False) on each listed lookup field of the form. Menu_Clicked calls it
    ''' before any action, so no dropdown is left open while a dialog appears or the layout is
    ''' rebuilt.
    ''' </summary>
    Public Sub CloseCombos()

        Me.txtToleranz.ClosePopup(False)
        Me.txtRegion.ClosePopup(False)
        Me.txtBiotop.ClosePopup(False)
        Me.txtQualitaet.ClosePopup(False)
        Me.txtBetreuer.ClosePopup(False)
        Me.txtEigentuemer.ClosePopup(False)
        Me.txtPaechter.ClosePopup(False)
        Me.txtLandschaftstyp.ClosePopup(False)
        Me.txtNaturraum.ClosePopup(False)
        Me.txtGewaesser.ClosePopup(False)
        Me.txtGewaessertyp.ClosePopup(False)
        Me.txtEinzugsgebiet.ClosePopup(False)
        Me.txtKastentyp.ClosePopup(False)
        Me.txtOrtsstatus.ClosePopup(False)
        Me.txtBiberrevierdetail.ClosePopup(False)
        Me.txtSchutzwuerdigkeit.ClosePopup(False)
        Me.txtSynchronisation.ClosePopup(False)

        ' The second group belongs to the habitat and detail fields and is closed by the same
        ' call.
        Me.txtBearbeiter.ClosePopup(False)
        Me.txtPflanzengesellschaft.ClosePopup(False)
        Me.txtWasserhaushalt.ClosePopup(False)
        Me.txtLichtverhaeltnisse.ClosePopup(False)
        Me.txtNutzung.ClosePopup(False)
        Me.txtNutzungIntensitaet.ClosePopup(False)
        Me.txtVerteilungDerArt.ClosePopup(False)
        Me.txtExposition.ClosePopup(False)
        Me.txtBeeintraechtigung.ClosePopup(False)

    End Sub


    ''' <summary>
    ''' Handles every item of the form's context menus. The action is chosen only by the number in
    ''' the Tag, not by the item's text or name, so a new item needs a Tag matching one of the cases
    ''' below.
    ''' </summary>
    Private Sub Menu_Clicked(sender As System.Object, e As System.EventArgs)

        ' CMD stays 0 when no number can be found; 0 matches no case, so only the final
        ' RefreshButtons runs.
        Dim CMD As Integer = 0
        Dim Data As Object = Nothing
        ' Popups close before anything else, even when the Tag later turns out to be unusable.
        Me.CloseCombos()

        ' CMD bestimmen
        Dim ButMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        ' For a ToolStripMenuItem the Tag is taken as the command; CInt of a Nothing Tag gives 0.
        If Not ButMenuItem Is Nothing Then
            Data = ButMenuItem.Tag
            CMD = CInt(Data)
        End If

        ' Fallback when clsGlobalFunctions.IsNumber rejects the value: sender.Tag is read
        ' late-bound only when Data is still Nothing. For example, a non-menu sender whose Tag is
        ' 3001 gives Data 3001 and CMD 3001. A non-number that is not Nothing ends the method at
        ' the next check.
        If Not clsGlobalFunctions.IsNumber(Data) Then

            If Data Is Nothing Then Data = sender.Tag
            If Not clsGlobalFunctions.IsNumber(Data) Then Exit Sub

            CMD = CInt(Data)

        End If


        ' Ranges group the actions: 2xxx geometry, coordinate and copy commands, 3xxx date fields
        ' and species, 4xxx Weitere Daten fields, 5xxx form sections, 7001 the Zusatzfelder area,
        ' and the cCMenu constants the detail panels. A Select runs only the first matching case,
        ' so a cCMenu constant equal to one of the literal numbers would never reach its own case.
        Select Case CMD

            ' The 2xxx cases only call form methods. 2015 sits between 2003 and 2004, and no case
            ' exists for 2010, so a Tag of 2010 only refreshes the buttons.
            Case 2001
                SetFundpunktMap()
            Case 2002
                ShowRasterAssistent()
            Case 2003
                CalcHoehe()
            Case 2015
                CoordsPaste()
            Case 2004
                ClearGeometry()
            Case 2005
                ClearKoordinates()
            Case 2006
                SetGeometryShape()
            Case 2007
                SetGeometryGPX()
            Case 2008
                SetGeometryMap()
            Case 2009
                Ort_Copy()
            Case 2011
                GotoOriginal()
            Case 2012
                GotoCopy()
            Case 2013
                SetLockStatus()
            Case 2014
                SetOffiziellItem()

            ' Flips the form-level Zusatzfelder flag; whatever that property does on assignment
            ' decides what changes on screen.
            Case 7001
                ' isShowZusatz
                Me.IsShowZusatzfelder = Not Me.IsShowZusatzfelder

            ' -------------------------------------------------------------------
            Case cCMenu_AnsichtZusatzfelder_Files
                ' Each panel flag is toggled here and read back by the Opening handler, so the
                ' next time the menu opens it shows the new state.
                Me.Gebiete_Details.IsShowFiles = Not Me.Gebiete_Details.IsShowFiles
            Case cCMenu_AnsichtZusatzfelder_GeographischeElemente
                Me.Gebiete_Details.IsShowGeographischeElemente = Not Me.Gebiete_Details.IsShowGeographischeElemente
            Case cCMenu_AnsichtZusatzfelder_KorrekturElemente
                Me.Gebiete_Details.IsShowKorrekturElemente = Not Me.Gebiete_Details.IsShowKorrekturElemente
            Case cCMenu_AnsichtZusatzfelder_Map
                Me.Gebiete_Details.IsShowMap = Not Me.Gebiete_Details.IsShowMap
            Case cCMenu_AnsichtZusatzfelder_Ortsdaten
                Me.Gebiete_Details.IsShowOrtsdatenOrDetails = Not Me.Gebiete_Details.IsShowOrtsdatenOrDetails

            ' 3001 to 3015 come in threes per date field: today, picker, clear. Each is blocked
            ' when CanEdit is false, and Exit Sub then also skips the final RefreshButtons.
            Case 3001
                ' Heute
                If Not CanEdit Then Exit Sub
                ' Now.Date drops the time part; the format gives a two-digit day, a two-digit
                ' month and a four-digit year, separated by literal dots.
                Me.txtGueltigAb.Value = Now.Date.ToString("dd.MM.yyyy")

            Case 3002
                ' Date Picker 
                If Not CanEdit Then Exit Sub
                ' ShowDatePicker places the dialog under this field and writes the result only
                ' when the dialog returns OK.
                ShowDatePicker(txtGueltigAb)
            Case 3003
                ' Leeren
                If Not CanEdit Then Exit Sub
                ' An empty value is not a date for IsDate, so a later picker on this field opens
                ' with its own default date.
                Me.txtGueltigAb.Value = ""

            ' Same three-step pattern for txtGueltigBis.
            Case 3004
                ' Heute
                If Not CanEdit Then Exit Sub
                Me.txtGueltigBis.Value = Now.Date.ToString("dd.MM.yyyy")
            Case 3005
                ' Date Picker 
                If Not CanEdit Then Exit Sub
                ShowDatePicker(txtGueltigBis)
            Case 3006
                ' Leeren
                If Not CanEdit Then Exit Sub
                Me.txtGueltigBis.Value = ""

            ' Same three-step pattern for txtDatum, which sits on the habitat panel.
            Case 3007
                ' Heute
                If Not CanEdit Then Exit Sub
                Me.txtDatum.Value = Now.Date.ToString("dd.MM.yyyy")
            Case 3008
                ' Date Picker 
                If Not CanEdit Then Exit Sub
                ShowDatePicker(txtDatum)
            Case 3009
                ' Leeren
                If Not CanEdit Then Exit Sub
                Me.txtDatum.Value = ""


            ' Same three-step pattern for txtVerlustzeitpunkt on the FFH monitoring panel.
            Case 3010
                ' Heute
                If Not CanEdit Then Exit Sub
                Me.txtVerlustzeitpunkt.Value = Now.Date.ToString("dd.MM.yyyy")
            Case 3011
                ' Date Picker 
                If Not CanEdit Then Exit Sub
                ShowDatePicker(txtVerlustzeitpunkt)
            Case 3012
                ' Leeren
                If Not CanEdit Then Exit Sub
                Me.txtVerlustzeitpunkt.Value = ""


            ' Same three-step pattern for txtErsatzzeitpunkt on the FFH monitoring panel.
            Case 3013
                ' Heute
                If Not CanEdit Then Exit Sub
                Me.txtErsatzzeitpunkt.Value = Now.Date.ToString("dd.MM.yyyy")
            Case 3014
                ' Date Picker 
                If Not CanEdit Then Exit Sub
                ShowDatePicker(txtErsatzzeitpunkt)
            Case 3015
                ' Leeren
                If Not CanEdit Then Exit Sub
                Me.txtErsatzzeitpunkt.Value = ""


            ' Unlike the date cases, the species search and reset are not guarded by CanEdit here.
            Case 3016
                SearchArt()
            Case 3017
                ' keine Auswahl
                Me.txtArt.Tag = 0
                ' Tag 0 together with the placeholder text marks that no species is chosen; the
                ' text is only for display.
                Me.txtArt.Value = "- keine Auswahl -"

            ' 4001 to 4015 each flip one Weitere Daten field option. Unsaved edits are stored
            ' first; if they cannot be stored, the method ends with the option unchanged and the
            ' layout untouched. After that the option is saved, _DataLoaded_WeitereDaten is reset
            ' so the section loads its data again, and areas, design and buttons are refreshed, in
            ' that order.
            Case 4001
                ' Weitere Daten - IsBetreuer
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                ' Flipping and then calling Store keeps the choice in the stored options instead
                ' of only for this form.
                _App.Optionen.ViewControlSettingsOrte.IsBetreuer = Not _App.Optionen.ViewControlSettingsOrte.IsBetreuer
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4002
                ' Weitere Daten - Biberrevierdetail
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail = Not _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' 4015 is placed between 4002 and 4003; case order has no effect because each number
            ' appears only once.
            Case 4015
                ' Weitere Daten - Schutzwürdigkeit
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit = Not _App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Same save, flip, store, reload and refresh sequence as 4001, for the Eigentümer
            ' option.
            Case 4003
                ' Weitere Daten - Eigentümer 
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsEigentuemer = Not _App.Optionen.ViewControlSettingsOrte.IsEigentuemer
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4004
                ' Weitere Daten - Einzugsgebiet
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet = Not _App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4005
                ' Weitere Daten - Gewässer
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsGewaesser = Not _App.Optionen.ViewControlSettingsOrte.IsGewaesser
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4006
                ' Weitere Daten - Gewässertyp 
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsGewaessertyp = Not _App.Optionen.ViewControlSettingsOrte.IsGewaessertyp
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4007
                ' Weitere Daten - Gültigkeit 
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit = Not _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Same sequence again, here for the Kastennummer option.
            Case 4008
                ' Weitere Daten - Kastennummer
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsKastennummer = Not _App.Optionen.ViewControlSettingsOrte.IsKastennummer
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4009
                ' Weitere Daten - Kastentyp
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsKastentyp = Not _App.Optionen.ViewControlSettingsOrte.IsKastentyp
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4010
                ' Weitere Daten - Landschaftstyp
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp = Not _App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4011
                ' Weitere Daten - Naturraum
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsNaturraum = Not _App.Optionen.ViewControlSettingsOrte.IsNaturraum
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4012
                ' Weitere Daten - Ortsstatus
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsOrtsstatus = Not _App.Optionen.ViewControlSettingsOrte.IsOrtsstatus
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Same sequence again, here for the Pächter option.
            Case 4013
                ' Weitere Daten - Pächter
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsPaechter = Not _App.Optionen.ViewControlSettingsOrte.IsPaechter
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            Case 4014
                ' Weitere Daten - Synchronisation 
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewControlSettingsOrte.IsSynchronisation = Not _App.Optionen.ViewControlSettingsOrte.IsSynchronisation
                _App.Optionen.ViewControlSettingsOrte.Store()
                ' reload 
                _DataLoaded_WeitereDaten = False
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' 5001 to 5006 switch whole form sections through ViewSettings rather than the Weitere
            ' Daten options, with the same save-first guard. Habitat data is marked for reload
            ' here instead of being handed the current Ort.
            Case 5001
                ' Habitatdaten vorhanden
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteHabitat = Not _App.Optionen.ViewSettings.IsShowGebieteHabitat
                _App.Optionen.ViewSettings.Store()
                ' daten aktualisieren 
                _DataLoaded_Habitatdaten = False
                ' GUI re-design
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Historie follows the same save, flip and store steps as 5001.
            Case 5002
                ' Historie 
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteTimeLine = Not _App.Optionen.ViewSettings.IsShowGebieteTimeLine
                _App.Optionen.ViewSettings.Store()
                ' daten aktualisieren 
                If _App.Optionen.ViewSettings.IsShowGebieteTimeLine Then Me.Gebiete_TimeLine.Ort = Me.Ort
                ' GUI re-design
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Same save, flip and store steps for the Gefährdungen section.
            Case 5003
                ' Gefährdungen / Konflikte / Massnahmen
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = Not _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme
                _App.Optionen.ViewSettings.Store()
                ' daten aktualisieren 
                If _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme Then Me.Gebiete_Journal.Ort = Me.Ort
                ' GUI re-design
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Same save, flip and store steps for the Geometrie section.
            Case 5006
                ' Geometrie 
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteShapeData = Not _App.Optionen.ViewSettings.IsShowGebieteShapeData
                _App.Optionen.ViewSettings.Store()
                ' daten aktualisieren 
                If _App.Optionen.ViewSettings.IsShowGebieteShapeData Then Me.Gebiete_ShapeData.Ort = Me.Ort
                ' GUI re-design
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Same save, flip and store steps for the Lage section.
            Case 5005
                ' Lage
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteRegionen = Not _App.Optionen.ViewSettings.IsShowGebieteRegionen
                _App.Optionen.ViewSettings.Store()
                ' daten aktualisieren
                If _App.Optionen.ViewSettings.IsShowGebieteRegionen Then Me.Gebiete_Regionen.Ort = Me.Ort
                ' GUI re-design
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()
            ' Like 5001, FFH monitoring is marked for reload through _DataLoaded_FFHMonitoring
            ' instead of getting the Ort directly.
            Case 5004
                ' FFH - Monitoiringitems
                If Me.HasChanges Then
                    If Not Me.CanStore Then Exit Sub
                    Me.Store(True)
                End If
                _App.Optionen.ViewSettings.IsShowGebieteFFH = Not _App.Optionen.ViewSettings.IsShowGebieteFFH
                _App.Optionen.ViewSettings.Store()
                ' daten aktualisieren 
                _DataLoaded_FFHMonitoring = False
                ' GUI re-design
                Me.RefreshListBereiche()
                ' das Design anpassen 
                Me.RefreshDesign()
                Me.RefreshButtons()

        End Select
        ' Runs after every case that did not exit, so the option cases refresh the buttons twice.
        Me.RefreshButtons()

    End Sub


    ''' <summary>
    ''' Opens frmDatePicker for one of five date fields, matched by reference. Any other control
    ''' gets a dialog that is created and disposed without being shown. The field's Location is
    ''' turned into screen coordinates through its parent panel, then moved 4 right and height+2
    ''' down. For example, a field at (10,20) with height 22 in a panel whose client origin is at
    ''' screen (300,400) gives (310,420) and then (314,444), just under the field.
    ''' </summary>
    Private Sub ShowDatePicker(Control As Object)

        ' The Using block disposes the dialog whichever branch runs, including the one where
        ' nothing matches.
        Using frm As New frmDatePicker

        If Control Is Me.txtGueltigAb Then
            ' PointToScreen works in the panel's client coordinates, so this is right only while
            ' the field sits directly on panWeitereDatenItems.
            Dim P = Me.panWeitereDatenItems.PointToScreen(Me.txtGueltigAb.Location)
            P.Offset(4, txtGueltigAb.Height + 2)

            With frm
                .Location = P
                ' IsDate guards CDate, so an empty or non-date value leaves the picker at its own
                ' default instead of throwing.
                If IsDate(txtGueltigAb.Value) Then .Datum = CDate(txtGueltigAb.Value)
                If .ShowDialog(Me) = DialogResult.OK Then
                    ' Only OK writes back; cancelling leaves the field text as it was.
                    Me.txtGueltigAb.Value = frm.Datum.ToString("dd.MM.yyyy")
                End If
            End With
        ElseIf Control Is Me.txtGueltigBis Then
            ' txtGueltigBis shares panWeitereDatenItems with txtGueltigAb, so the same position
            ' rule applies.
            Dim P = Me.panWeitereDatenItems.PointToScreen(Me.txtGueltigBis.Location)
            P.Offset(4, txtGueltigBis.Height + 2)

            With frm
                .Location = P
                If IsDate(txtGueltigBis.Value) Then .Datum = CDate(txtGueltigBis.Value)
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.txtGueltigBis.Value = frm.Datum.ToString("dd.MM.yyyy")
                End If
            End With
        ElseIf Control Is Me.txtVerlustzeitpunkt Then
            ' The two FFH date fields are placed relative to panFFHMonitoringItems.
            Dim P = Me.panFFHMonitoringItems.PointToScreen(Me.txtVerlustzeitpunkt.Location)
            P.Offset(4, txtVerlustzeitpunkt.Height + 2)

            With frm
                .Location = P
                If IsDate(txtVerlustzeitpunkt.Value) Then .Datum = CDate(txtVerlustzeitpunkt.Value)
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.txtVerlustzeitpunkt.Value = frm.Datum.ToString("dd.MM.yyyy")
                End If
            End With
        ElseIf Control Is Me.txtErsatzzeitpunkt Then
            ' Same placement on panFFHMonitoringItems for the replacement date.
            Dim P = Me.panFFHMonitoringItems.PointToScreen(Me.txtErsatzzeitpunkt.Location)
            P.Offset(4, txtErsatzzeitpunkt.Height + 2)

            With frm
                .Location = P
                If IsDate(txtErsatzzeitpunkt.Value) Then .Datum = CDate(txtErsatzzeitpunkt.Value)
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.txtErsatzzeitpunkt.Value = frm.Datum.ToString("dd.MM.yyyy")
                End If
            End With

        ElseIf Control Is Me.txtDatum Then

            ' txtDatum is placed relative to panHabitatDatenItems; the result is written in the
            ' same dd.MM.yyyy format as the other fields.
            Dim P = Me.panHabitatDatenItems.PointToScreen(Me.txtDatum.Location)
            P.Offset(4, txtDatum.Height + 2)

            With frm
                .Location = P
                If IsDate(txtDatum.Value) Then .Datum = CDate(txtDatum.Value)
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.txtDatum.Value = frm.Datum.ToString("dd.MM.yyyy")
                End If
            End With


        End If
        End Using

    End Sub

#End Region


End Class
