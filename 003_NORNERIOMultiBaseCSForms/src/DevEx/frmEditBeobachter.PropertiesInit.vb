' Provides the licence grid, the group list context menus and the persisted display mode for the
' observer edit form. Init runs once, after Application is assigned and a database connection
' exists. It sets button images, configures the licence grid, builds the context menus and
' restores the saved window layout and column widths. Both context menus send clicks to
' MenuRechts_Clicked, which dispatches on the item's numeric Tag. DisplayMode is not held in a
' field: each read rebuilds it from the registry value and the current person type, so a setter
' call only takes effect through that registry round trip.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports NORNERIO.Standard.DevEx

Namespace DevEx
Partial Public Class frmEditBeobachter
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Converts any value to an Integer and returns 0 when it cannot be parsed. Nothing becomes an
    ''' empty string, so Nothing gives 0, " 42 " is trimmed and gives 42, and "4.5" or "abc" gives
    ''' 0.
    ''' </summary>
    Private Shared Function Zahl(ByVal Wert As Object) As Integer
        Dim S As String

        S = If(Wert?.ToString(), "")

        Dim lVal As Integer
        If Integer.TryParse(S.Trim(), lVal) Then
            Return lVal
        End If

        Return 0
    End Function


#Region "Properties"

    ''' <summary>
    ''' Reads the person type straight from txtPersonentyp on each call. A value that IsNumber
    ''' rejects gives Undefiniert instead of failing in the CType conversion.
    ''' </summary>
    Public ReadOnly Property ID_Personentyp() As BaseClasses.clsEnums.ePersonentyp
        Get
            If Not IsNumber(txtPersonentyp.Value) Then Return BaseClasses.clsEnums.ePersonentyp.Undefiniert

            Return CType(txtPersonentyp.Value, BaseClasses.clsEnums.ePersonentyp)
        End Get
    End Property


    ''' <summary>
    ''' The registry value only matters for groups, and stored value 3 falls into Case Else. For
    ''' example, a stored 2 gives BirdBase_Lizenzen for a Gruppe but Details for a Beobachter.
    ''' Beringungsstation and Gruppenmitglied always give the member view.
    ''' </summary>
    Public Property DisplayMode() As eDisplayMode
        '1 = Details, 2 = Lizenzen, 3 = Gruppenmitglieder, 4 = Gruppenzuordnung
        Get
            Dim nDisplayMode As Integer
            ' The setting is read again on every access, with 1 as the default, so the getter
            ' always reflects the last value the setter saved.
            nDisplayMode = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayMode", 1)

            Select Case ID_Personentyp
                Case BaseClasses.clsEnums.ePersonentyp.Beobachter
                    Return eDisplayMode.Details
                Case BaseClasses.clsEnums.ePersonentyp.Ansprechpartner
                    Return eDisplayMode.Details
                Case BaseClasses.clsEnums.ePersonentyp.Gruppe
                    Select Case nDisplayMode
                        Case 4
                            Return eDisplayMode.BirdBase_Gruppenzuordnung
                        Case 2
                            Return eDisplayMode.BirdBase_Lizenzen
                        Case Else
                            Return eDisplayMode.Details
                    End Select
                Case BaseClasses.clsEnums.ePersonentyp.Beringungsstation
                    Return eDisplayMode.BirdBase_Gruppenmitglieder
                Case BaseClasses.clsEnums.ePersonentyp.Gruppenmitglied
                    Return eDisplayMode.BirdBase_Gruppenmitglieder
                Case BaseClasses.clsEnums.ePersonentyp.Behörde
                    Return eDisplayMode.Details
            End Select
        End Get
        Set(value As eDisplayMode)
            ' The form data is written back to the observer before the new mode is saved, so edits
            ' made in the current view carry over to the next one.
            WriteDataToBeobachter()
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayMode", CStr(value))
        End Set
    End Property


    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Assigning the application starts initialisation at once. Init ignores the call if a
            ' previous run already completed.
            _App = value
            Init()
        End Set
    End Property

    Public Property ID_Beobachter() As Integer
        Get
            Return _ID_Beobachter
        End Get
        Set(ByVal value As Integer)
            _ID_Beobachter = value
        End Set
    End Property

#End Region


#Region "Init"

    ''' <summary>
    ''' Each guard exits without setting _IsInit, so a call made before an application or an OLE DB
    ''' connection is available can be repeated later. Once a run completes, further calls do
    ''' nothing.
    ''' </summary>
    Public Sub Init()
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub


        _cmdDetailMode.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ArbeitsmappeEdit_1)
        _cmdEWFSetAB.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Beobachter_Ansprechpartner_Punkt)
        _cmdLizenzEdit.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eSchlüssel)
        _cmdLockStatus.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Schloss)
        _cmdOffiziell.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Beringer)
        _cmdLizenzAdd.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Greenpoint_Add)
        _cmdEWFAdd.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Greenpoint_Add)
        _cmdBatBaseMitgliederAdd.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Greenpoint_Add)
        _cmdLizenzRemove.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.KreuzDunkelblau1)
        _cmdEWFRemove.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.KreuzDunkelblau1)
        _cmdBatBaseMitgliederRemove.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.KreuzDunkelblau1)
        _cmdLizenzClear.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aus)
        _cmdEWFClear.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aus)
        _cmdBatBaseMitgliederClear.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aus)
        _cmdAddBeobachterPublicDirectory.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.RGB_Dreieck)


        ' All ten licence and list buttons are made visible here, whatever the current person type
        ' or display mode.
        For Each cmd In {_cmdLizenzAdd, _cmdLizenzEdit, _cmdLizenzRemove, _cmdLizenzClear, _cmdEWFAdd, _cmdEWFRemove, _cmdEWFClear, _cmdBatBaseMitgliederAdd, _cmdBatBaseMitgliederRemove, _cmdBatBaseMitgliederClear}
            cmd.Visible = True
        Next

        ' The grid saves its settings under the form's registry name with the type "Lizenzen". It
        ' is read-only, so editing goes through the buttons and context menu instead.
        With GridGroupingControlLizenzen
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .RegistryType = "Lizenzen"
            .IsReadOnly = True
            ' The two date columns keep a fixed width of 100 while the other columns size
            ' themselves automatically.
            .FixedColumnWidths_Set("DatumStart", 100)
            .FixedColumnWidths_Set("DatumEnde", 100)

            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True

            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .ColumnCaptions_Set("DatumStart", "Gültig ab")
            .ColumnCaptions_Set("DatumEnde", "Gültig bis")

            ' The key and state columns stay in the data source for the edit and remove handlers
            ' but are hidden from the user.
            .ExcludeColumns.Add("GUID_BeobachterLizenz")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("ID_Bundesland")
        End With

        ' The menus are built after the design refresh and before the layout restore.
        ' SpaltenbreitenLesen runs after RestoreFormStatus, and _IsInit is set only after every
        ' step has finished.
        RefreshDesign()
        CreateContextMenu()

        ' If nothing is saved, the form opens at 950 by 680, centred on screen, in the normal
        ' window state.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 950, 680, -1, -1, System.Windows.Forms.FormStartPosition.CenterScreen, System.Windows.Forms.FormWindowState.Normal)
        SpaltenbreitenLesen()
        _IsInit = True
    End Sub

    ''' <summary>
    ''' Builds three menus. One holds checkable display-mode items on LayoutMain, handled by
    ''' Menu_Clicked. One is the licence menu, attached to the grid through ContextMenuDev. The last
    ''' is the group menu, created for lstGruppe but opened manually in lstGruppe_MouseUp.
    ''' </summary>
    Private Sub CreateContextMenu()
        If _App Is Nothing Then Exit Sub

        _Menue = New NORNERIO.Standard.DevEx.clsContextMenu

        _ContextMenu_DisplayMode = _Menue.MenueAnlegen(LayoutMain)
        _Menue.HakenAnlegen(_ContextMenu_DisplayMode, cMenu_DisplayMode_Details, "Details", Nothing, "Details", AddressOf Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_DisplayMode, cMenu_DisplayMode_Lizenzen, "Lizenzen", Nothing, "Lizenzen", AddressOf Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_DisplayMode, cMenu_DisplayMode_Gruppenmitglieder, "Gruppenmitglieder", Nothing, "Gruppenmitglieder", AddressOf Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_DisplayMode, cMenu_DisplayMode_Gruppenzuordnung, "Gruppenzuordnung", Nothing, "Gruppenzuordnung", AddressOf Menu_Clicked)

        With _App.NetObjects.RessourcenFiles
            _MenueLizenzen = New NORNERIO.Standard.DevEx.clsContextMenu()

            _ContextMenuLizenzen = _MenueLizenzen.MenueAnlegen(GridGroupingControlLizenzen)
            ' The cMenu_ constant passed here is the value MenuRechts_Clicked later compares with
            ' the item's Tag, so each constant must stay unique across both menus.
            _MenueLizenzen.EintragAnlegen(_ContextMenuLizenzen, cMenu_Lizenz_Add, "Lizenz hinzufügen", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Greenpoint_Add), "Lizenz hinzufügen", AddressOf MenuRechts_Clicked)
            _MenueLizenzen.EintragAnlegen(_ContextMenuLizenzen, cMenu_Lizenz_Edit, "Lizenz bearbeiten", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eSchlüssel), "Gewählte Lizenz bearbeiten", AddressOf MenuRechts_Clicked)
            _MenueLizenzen.EintragAnlegen(_ContextMenuLizenzen, cMenu_Lizenz_Remove, "Lizenz entfernen", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.KreuzDunkelblau1), "Gewählte Lizenz entfernen", AddressOf MenuRechts_Clicked)

            _MenueLizenzen.TrennerSetzen(0)

            _MenueLizenzen.EintragAnlegen(_ContextMenuLizenzen, cMenu_Lizenz_Clear, "Alle Lizenzen entfernen", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aus), "Alle Lizenzen entfernen", AddressOf MenuRechts_Clicked)

            GridGroupingControlLizenzen.ContextMenuDev = _ContextMenuLizenzen

            _MenueGruppen = New NORNERIO.Standard.DevEx.clsContextMenu()

            _ContextMenuGruppen = _MenueGruppen.MenueAnlegen(lstGruppe)
            ' The group entries start with generic captions. lstGruppe_MouseUp replaces them
            ' before each popup to match the current display mode.
            _MenueGruppen.EintragAnlegen(_ContextMenuGruppen, cMenu_Gruppe_Add, "Hinzufügen", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Greenpoint_Add), "", AddressOf MenuRechts_Clicked)
            _MenueGruppen.EintragAnlegen(_ContextMenuGruppen, cMenu_Gruppe_Remove, "Entfernen", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.KreuzDunkelblau1), "", AddressOf MenuRechts_Clicked)
            _MenueGruppen.EintragAnlegen(_ContextMenuGruppen, cMenu_Gruppe_SetAB, "Als Ansprechberinger setzen", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Beobachter_Ansprechpartner_Punkt), "Gewähltes Mitglied als Ansprechberinger setzen", AddressOf MenuRechts_Clicked)

            _MenueGruppen.TrennerSetzen(0)

            _MenueGruppen.EintragAnlegen(_ContextMenuGruppen, cMenu_Gruppe_Clear, "Alle entfernen", .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aus), "", AddressOf MenuRechts_Clicked)
        End With

    End Sub

    ''' <summary>
    ''' Senders that are not DXMenuItem, or whose Tag is not numeric, are ignored.
    ''' </summary>
    Private Sub MenuRechts_Clicked(sender As Object, e As EventArgs)
        Dim oMenuItem As DXMenuItem

        oMenuItem = TryCast(sender, DXMenuItem)
        If oMenuItem Is Nothing Then Exit Sub
        If Not IsNumber(oMenuItem.Tag) Then Exit Sub

        Select Case (CInt(oMenuItem.Tag))
            Case cMenu_Lizenz_Add
                AddLizenz()
            Case cMenu_Lizenz_Edit
                EditSelectedLizenz()
            Case cMenu_Lizenz_Remove
                RemoveSelectedLizenz()
            Case cMenu_Lizenz_Clear
                ClearLizenzen()

            ' The group-list entries serve two views. The member view adds, removes and clears
            ' members, and every other mode works on group assignments. DisplayMode is read again
            ' at click time.
            Case cMenu_Gruppe_Add
                If DisplayMode = eDisplayMode.BirdBase_Gruppenmitglieder Then
                    AddMitglied_BirdBase()
                Else
                    AddGruppe_BirdBase()
                End If
            Case cMenu_Gruppe_Remove
                If DisplayMode = eDisplayMode.BirdBase_Gruppenmitglieder Then
                    RemoveSelectedMitglied_BirdBase()
                Else
                    RemoveSelectedGruppe_BirdBase()
                End If
            Case cMenu_Gruppe_Clear
                If DisplayMode = eDisplayMode.BirdBase_Gruppenmitglieder Then
                    ClearMitglieder_BirdBase()
                Else
                    ClearGruppen_BirdBase()
                End If
            Case cMenu_Gruppe_SetAB
                SetNewABFromSelectedMitglied_BirdBase()
        End Select
    End Sub

    ''' <summary>
    ''' Runs just before the grid's menu opens, so each item mirrors its toolbar button. Edit also
    ''' needs exactly one selected row and Remove needs at least one. With two rows selected, for
    ''' example, Remove stays enabled while Edit is disabled.
    ''' </summary>
    Private Sub GridGroupingControlLizenzen_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingControlLizenzen.ContextMenuOeffnet
        Dim nAnzahlAusgewählt As Integer

        nAnzahlAusgewählt = GridGroupingControlLizenzen.AnzahlAusgewaehlt
        _MenueLizenzen.Eintrag(cMenu_Lizenz_Add).Enabled = _cmdLizenzAdd.Enabled
        _MenueLizenzen.Eintrag(cMenu_Lizenz_Edit).Enabled = _cmdLizenzEdit.Enabled AndAlso (nAnzahlAusgewählt = 1)
        _MenueLizenzen.Eintrag(cMenu_Lizenz_Remove).Enabled = _cmdLizenzRemove.Enabled AndAlso (nAnzahlAusgewählt > 0)
        _MenueLizenzen.Eintrag(cMenu_Lizenz_Clear).Enabled = _cmdLizenzClear.Enabled
    End Sub

    Private Sub GridGroupingControlLizenzen_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControlLizenzen.CellDoubleClick
        ' Only a left double-click with a non-negative row index opens the editor.
        If (Button <> System.Windows.Forms.MouseButtons.Left) OrElse (RowIndex < 0) Then Exit Sub
        ' Checking the button state keeps the double-click from editing a licence while the edit
        ' button is disabled.
        If Not _cmdLizenzEdit.Enabled Then Exit Sub

        EditSelectedLizenz()
    End Sub

    ''' <summary>
    ''' The list has no attached popup. The menu is prepared and shown here on right mouse-up.
    ''' </summary>
    Private Sub lstGruppe_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstGruppe.MouseUp
        Dim nIndex As Integer
        Dim bIsBirdBase_Gruppenmitglied As Boolean
        Dim nAnzahlAusgewählt As Integer

        If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
        If _ContextMenuGruppen Is Nothing Then Exit Sub

        ' A point outside any item gives a negative index, and the existing selection is then left
        ' unchanged.
        nIndex = lstGruppe.IndexFromPoint(e.Location)

        If nIndex >= 0 AndAlso Not lstGruppe.SelectedIndices.Contains(nIndex) Then
            ' Rechtsklick auf ein noch nicht selektiertes Item.
            ' Die Selektion ist bei der normalen Windows-Mehrfachsselektion ein wichtiger Status.
            ' Deshalb bei der Windows-Selektion bleiben (nicht wie bei einel Checkbox: Rechteck überstreichen)
            lstGruppe.SelectedIndex = nIndex
        End If

        ' Captions, the visibility of the contact-ringer entry and the enabled states are
        ' recalculated on every right-click, because the display mode and the selection can change
        ' between clicks.
        bIsBirdBase_Gruppenmitglied = (DisplayMode = eDisplayMode.BirdBase_Gruppenmitglieder)
        nAnzahlAusgewählt = lstGruppe.SelectedItems.Count
        With _MenueGruppen
            .Eintrag(cMenu_Gruppe_Add).Caption = If(bIsBirdBase_Gruppenmitglied, "Mitglied hinzufügen", "Gruppe zuordnen")
            .Eintrag(cMenu_Gruppe_Remove).Caption = If(bIsBirdBase_Gruppenmitglied, "Mitglied entfernen", "Gruppe entfernen")
            .Eintrag(cMenu_Gruppe_Clear).Caption = If(bIsBirdBase_Gruppenmitglied, "Alle Mitglieder entfernen", "Alle Gruppen entfernen")
            .Eintrag(cMenu_Gruppe_SetAB).Visible = bIsBirdBase_Gruppenmitglied

            .Eintrag(cMenu_Gruppe_Add).Enabled = _cmdEWFAdd.Enabled
            ' Remove needs at least one selected item and Clear needs a non-empty list. Setting
            ' the contact ringer requires exactly one selected member, and that entry is only
            ' visible in the member view.
            .Eintrag(cMenu_Gruppe_Remove).Enabled = _cmdEWFRemove.Enabled AndAlso (nAnzahlAusgewählt > 0)
            .Eintrag(cMenu_Gruppe_Clear).Enabled = _cmdEWFClear.Enabled AndAlso (lstGruppe.ItemCount > 0)
            .Eintrag(cMenu_Gruppe_SetAB).Enabled = _cmdEWFSetAB.Enabled AndAlso (nAnzahlAusgewählt = 1)

        End With

        ' The popup opens at the click position relative to lstGruppe, which matches e.Location
        ' from this MouseUp event.
        _ContextMenuGruppen.ShowPopup(lstGruppe, e.Location)
    End Sub

#End Region


End Class
End Namespace
