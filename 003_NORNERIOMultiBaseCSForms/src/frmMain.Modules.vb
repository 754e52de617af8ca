' Builds the left-docked module navigator and a "Modulauswahl" menu, and turns a chosen module
' into its page. InitModules creates the ShortcutBar and one menu item for each entry of
' _ModuleMenu. The navigator's SelectedChanged event and ModuleMenu_Clicked both end in
' ShowModule. ShowModule builds a page with CreatePage the first time, keeps it in _Pages, joins
' its events once through WirePage and hands it to ShowPage. ModuleMenu_Clicked and the navigator
' handlers use _ShortcutBar, so InitModules must run before them.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The module navigator (ShortcutBar) and the module pages it selects.</summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses in every part of frmMain bind to the bar once
    ''' InitModules assigns it.
    ''' </summary>
    Private WithEvents _ShortcutBar As ShortcutBar
    ''' <summary>
    ''' Page cache keyed by module. It only ever holds pages that CreatePage returned as
    ''' non-Nothing, so each page is built and wired at most once and then reused for the lifetime
    ''' of the form.
    ''' </summary>
    Private ReadOnly _Pages As New Dictionary(Of ShortcutBar.eModule, Control)

    ''' <summary>Module selection commands of the modules whose page is in the build (the navigator hides some, e.g. Explorer).</summary>
    Private ReadOnly _ModuleMenu As New Dictionary(Of eMenuConstants, ShortcutBar.eModule) From {
        {eMenuConstants.cMenu_Modulauswahl_Explorer, ShortcutBar.eModule.Explorer},
        {eMenuConstants.cMenu_Modulauswahl_ExportMap, ShortcutBar.eModule.ExportMap},
        {eMenuConstants.cMenu_Modulauswahl_Importe, ShortcutBar.eModule.Importe},
        {eMenuConstants.cMenu_Modulauswahl_KorrekturElemente, ShortcutBar.eModule.KorrekturElemente},
        {eMenuConstants.cMenu_Modulauswahl_Eingabe, ShortcutBar.eModule.Eingabe},
        {eMenuConstants.cMenu_Modulauswahl_Gruppenansicht, ShortcutBar.eModule.Gruppenansicht},
        {eMenuConstants.cMenu_Modulauswahl_Auswertung, ShortcutBar.eModule.Auswertung},
        {eMenuConstants.cMenu_Modulauswahl_Etikettendruck, ShortcutBar.eModule.Etiketten},
        {eMenuConstants.cMenu_Modulauswahl_FileManager, ShortcutBar.eModule.FileManager},
        {eMenuConstants.cMenu_Modulauswahl_OrteGebiete, ShortcutBar.eModule.Orte},
        {eMenuConstants.cMenu_Modulauswahl_Regionen, ShortcutBar.eModule.Regionen},
        {eMenuConstants.cMenu_Modulauswahl_Karte, ShortcutBar.eModule.Karte},
        {eMenuConstants.cMenu_Modulauswahl_Liste, ShortcutBar.eModule.Liste},
        {eMenuConstants.cMenu_Modulauswahl_Stammdaten, ShortcutBar.eModule.Stammdaten},
        {eMenuConstants.cMenu_Modulauswahl_Erweiterungen, ShortcutBar.eModule.Erweiterungen},
        {eMenuConstants.cMenu_Modulauswahl_WebTileKarte, ShortcutBar.eModule.WebTileKarte},
        {eMenuConstants.cMenu_Modulauswahl_BirdBase, ShortcutBar.eModule.BirdBase},
        {eMenuConstants.cMenu_Modulauswahl_BatBase, ShortcutBar.eModule.BatBase},
        {eMenuConstants.cMenu_Modulauswahl_FFHMonitoring, ShortcutBar.eModule.FFHMonitoring},
        {eMenuConstants.cMenu_Modulauswahl_Referenzpflege, ShortcutBar.eModule.ReferenzPflege},
        {eMenuConstants.cMenu_Modulauswahl_Fischkataster, ShortcutBar.eModule.Fischkataster},
        {eMenuConstants.cMenu_Modulauswahl_MonitoringWolf, ShortcutBar.eModule.MonitoringWolf}}

    ''' <summary>
    ''' The navigator, for code outside the form; it is Nothing until InitModules has run.
    ''' </summary>
    Public ReadOnly Property Navigator As ShortcutBar
        Get
            Return _ShortcutBar
        End Get
    End Property

    Private Sub InitModules()
        _ShortcutBar = New ShortcutBar With {.Dock = DockStyle.Left}
        ' The width is set after construction so that it uses the bar's own FixedWidth; Dock Left
        ' keeps that width and fills the height.
        _ShortcutBar.Width = _ShortcutBar.FixedWidth
        ' The bar gets its Application and its parent before Init is called at the end of this
        ' block.
        _ShortcutBar.Application = _App
        Controls.Add(_ShortcutBar)
        ' Docked after the menu and status bar, before the page area that fills the rest.
        Controls.SetChildIndex(_ShortcutBar, 1)
        _ShortcutBar.Init()

        Dim ModuleMenu As New ToolStripMenuItem("Modulauswahl")
        For Each Item In _ModuleMenu
            ' The text comes from the navigator's own module name. Tag holds the eMenuConstants
            ' value, which the click handler reads back, and Name is that value's enum name.
            Dim MenuItem As New ToolStripMenuItem(_ShortcutBar.Get_ModulName(Item.Value)) With {.Tag = Item.Key, .Name = Item.Key.ToString}
            ' The lambda recovers the command from the clicked item's Tag, so one handler serves
            ' every item.
            AddHandler MenuItem.Click, Sub(sender, e) Menu_Clicked(CType(CType(sender, ToolStripItem).Tag, eMenuConstants))
            ModuleMenu.DropDownItems.Add(MenuItem)
        Next
        ' The menu is added once, after all of its drop-down items exist.
        _Menu.Items.Add(ModuleMenu)
    End Sub

    Private Sub ModuleMenu_Clicked(MenuItem As eMenuConstants)
        ' Commands that are not module selections are ignored.
        If Not _ModuleMenu.ContainsKey(MenuItem) Then Exit Sub
        ' Selecting from code raises no SelectedChanged, so the page is shown here.
        _ShortcutBar.SelectedPage = _ModuleMenu(MenuItem)
        ShowModule(_ModuleMenu(MenuItem))
    End Sub

    ''' <summary>Shows the page of a module, created on its first call and kept for the next (LoadList False: the caller loads the Liste itself).</summary>
    Public Sub ShowModule(Modul As ShortcutBar.eModule, Optional LoadList As Boolean = True)
        ' NewPage stays Nothing when the module has no page in the build, and it is passed to
        ' ShowPage as it is.
        Dim NewPage As Control = Nothing
        ' A cached page is shown again as it is. LoadList only takes effect when the Liste page is
        ' created here; it is ignored after that.
        If Not _Pages.TryGetValue(Modul, NewPage) Then
            NewPage = CreatePage(Modul, LoadList)
            ' Only a page that really exists is cached and wired. A module without a page is tried
            ' again through CreatePage on every call.
            If NewPage IsNot Nothing Then _Pages.Add(Modul, NewPage) : WirePage(NewPage)
        End If
        ShowPage(NewPage)
    End Sub

    ''' <summary>The page of each module whose control is in the build; Nothing for the others.</summary>
    Private Function CreatePage(Modul As ShortcutBar.eModule, LoadList As Boolean) As Control
        ' Any module without a Case here, such as one whose page is not in the build, falls
        ' through to Nothing. ImportBirdBase has a page here even though _ModuleMenu offers no
        ' command for it.
        Select Case Modul
            Case ShortcutBar.eModule.Eingabe
                Return New ctlEingabe With {.Application = _App}
            Case ShortcutBar.eModule.Gruppenansicht
                Return New ctlGruppe With {.Application = _App}
            Case ShortcutBar.eModule.Auswertung
                Return New ctlAnalysis With {.Application = _App}
            Case ShortcutBar.eModule.Etiketten
                ' Some pages are filled right away while they are built, so they show data the
                ' first time they appear. Here that is InitControl followed by RefreshGrid.
                Dim Etiketten As New ctlEtiketten With {.Application = _App}
                Etiketten.InitControl()
                Etiketten.RefreshGrid()
                Return Etiketten
            Case ShortcutBar.eModule.Explorer
                ' The explorer is a Form, not a control. A Form can only be placed inside another
                ' control when TopLevel is False; the border is removed so that it looks like a
                ' page, and it is made visible.
                Return New frmExplorer With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Visible = True}
            Case ShortcutBar.eModule.FileManager
                Dim Files As New FileManager With {.Application = _App}
                Files.RefreshData(True)
                Return Files
            Case ShortcutBar.eModule.Orte
                Return New ctlOrteUndGebiete With {.Application = _App}
            Case ShortcutBar.eModule.Liste
                Dim Liste As New ctlListe With {.Application = _App}
                ' With LoadList False, the caller loads the list itself through SetFilter, so the
                ' data is not loaded twice.
                If LoadList Then Liste.RefreshList(True)
                Return Liste
            Case ShortcutBar.eModule.ExportMap
                Return New ctlExportMap(_App)
            Case ShortcutBar.eModule.Karte
                Return New GMapMap With {.Application = _App}
            Case ShortcutBar.eModule.WebTileKarte
                Return New MapView With {.Application = _App}
            Case ShortcutBar.eModule.Stammdaten
                Dim MasterData As New ctlMasterData With {.Application = _App}
                ' The master data page opens on the table of all species.
                MasterData.SetType(eMasterData.AlleArten)
                Return MasterData
            Case ShortcutBar.eModule.Importe
                Dim Importe As New UserControls.DevEx.Importe_List With {.Application = _App}
                Importe.RefreshData()
                Return Importe
            Case ShortcutBar.eModule.KorrekturElemente
                Dim Korrektur As New UserControls.DevEx.KorrekturElemente_List With {.Application = _App}
                Korrektur.FillGrid()
                Return Korrektur
            Case ShortcutBar.eModule.Regionen
                Dim Regionen As New ctlRegionen With {.Application = _App}
                Regionen.Init()
                Return Regionen
            Case ShortcutBar.eModule.BirdBase
                Return New BirdBase.ctlBirdBase With {.Application = _App}
            Case ShortcutBar.eModule.BatBase
                Return New BatBase.ctlBatBase With {.Application = _App}
            Case ShortcutBar.eModule.ImportBirdBase
                Return New Interfaces.ctlImportBirdBase With {.Application = _App}
            Case ShortcutBar.eModule.Fischkataster
                Return New ctlFischkataster With {.Application = _App}
            Case ShortcutBar.eModule.Erweiterungen
                Return New ctlZusatzmodule With {.Application = _App}
            Case ShortcutBar.eModule.FFHMonitoring
                Return New ctlFFHMonitoring With {.Application = _App}
            Case ShortcutBar.eModule.MonitoringWolf
                Return New ctlMonitoring With {.Application = _App}
            Case ShortcutBar.eModule.ReferenzPflege
                Dim Referenz As New ctlReferenzEditor(_App)
                Referenz.Init()
                Return Referenz
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' bCancel is never set, so every selection made in the navigator shows its page.
    ''' </summary>
    Private Sub _ShortcutBar_SelectedChanged(nPage As ShortcutBar.eModule, ByRef bCancel As Boolean) Handles _ShortcutBar.SelectedChanged
        ShowModule(nPage)
    End Sub

    ''' <summary>
    ''' The navigator's status text goes straight into the form's status label.
    ''' </summary>
    Private Sub _ShortcutBar_RefreshStatusBar(sStatusText As String) Handles _ShortcutBar.RefreshStatusBar
        _lblStatus.Text = sStatusText
    End Sub

End Class
