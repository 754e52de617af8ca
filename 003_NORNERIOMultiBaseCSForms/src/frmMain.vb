' Sets up the main window and routes its commands. The constructor builds the application menu,
' status strip, ribbon and module panel, then starts the module and import/export setup.
' Menu_Clicked dispatches on the eMenuConstants value. Application commands open their dialogs
' here, two value ranges go to the import and export handlers, and every other value goes to the
' module handler. ShowPage swaps the page in the module panel and refreshes the ribbon, and the
' status bar is refreshed after dialogs and on the application's database and user events.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' Main window: owner of every dialog (System.MainWindow), the application menu of eMenuConstants, the module
''' navigator on the left and the page of the selected module in the rest.
''' </summary>
Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Private WithEvents _App As clsApplication
    Private ReadOnly _Menu As New MenuStrip
    Private ReadOnly _AppMenu As New ToolStripMenuItem
    Private ReadOnly _StatusStrip As New StatusStrip
    Private ReadOnly _lblDataBase As New ToolStripStatusLabel
    Private ReadOnly _lblUser As New ToolStripStatusLabel
    Private ReadOnly _lblLicense As New ToolStripStatusLabel
    Private ReadOnly _lblStatus As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleRight}
    Private ReadOnly _pnlModule As New Panel With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' The page in the module panel. ShowPage sets it, and RefreshRibbon and RunRibbonCommand read
    ''' it to pick the visible tab and its commands.
    ''' </summary>
    Private _Page As Control

    ''' <summary>
    ''' When not blank, RefreshStatusBar shows this in place of the version's license info, with
    ''' line breaks turned into spaces.
    ''' </summary>
    Public Property LicenseMessage As String = ""

    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property

    ''' <summary>The page of the module shown at present (Nothing before a module is chosen).</summary>
    Public ReadOnly Property Page As Control
        Get
            Return _Page
        End Get
    End Property

    Public Sub New(App As clsApplication)
        _App = App
        Text = App.Version.AppTypeTextWithVersion
        Size = New Size(1200, 800)
        StartPosition = FormStartPosition.CenterScreen

        ' The menu's own caption is the application title; each AddMenu below appends one entry in
        ' the order listed.
        _AppMenu.Text = App.Version.AppTitle
        AddMenu(eMenuConstants.cMenu_AppMenu_Datenbank_wechseln, "Datenbank wechseln")
        AddMenu(eMenuConstants.cMenu_AppMenu_Benutzer_wechseln, "Benutzer wechseln")
        AddMenu(eMenuConstants.cMenu_AppMenu_Kennwort_aendern, "Kennwort ändern")
        _AppMenu.DropDownItems.Add(New ToolStripSeparator)
        AddMenu(eMenuConstants.cMenu_AppMenu_CreateDataBase, "Datenbank erstellen (SQL-Server)")
        AddMenu(eMenuConstants.cMenu_AppMenu_CreateDataBase_LocalDB, "Datenbank erstellen (LocalDB)")
        AddMenu(eMenuConstants.cMenu_AppMenu_InitDataBase, "Datenbank initialisieren")
        _AppMenu.DropDownItems.Add(New ToolStripSeparator)
        AddMenu(eMenuConstants.cMenu_AppMenu_Optionen, "Optionen")
        AddMenu(eMenuConstants.cMenu_Extras_EditIniFile, "INI-Datei bearbeiten")
        _AppMenu.DropDownItems.Add(New ToolStripSeparator)
        AddMenu(eMenuConstants.cMenu_AppMenu_Hilfe, "Hilfe")
        AddMenu(eMenuConstants.cMenu_Hilfe_Fehlerprotokoll, "Fehlerprotokoll")
        AddMenu(eMenuConstants.cMenu_Hilfe_Aktionsprotokoll, "Aktionsprotokoll")
        AddMenu(eMenuConstants.cMenu_Hilfe_CreateMissingSpecies, "Fehlende Art anlegen")
        AddMenu(eMenuConstants.cMenu_AppMenu_Beenden, "Beenden")
        _Menu.Items.Add(_AppMenu)

        _StatusStrip.Items.AddRange(New ToolStripItem() {_lblDataBase, _lblUser, _lblLicense, _lblStatus})
        ' The fill panel is added before the status strip, ribbon and menu. WinForms docks
        ' controls in reverse z-order, so it is docked last and takes the space the others leave.
        Controls.Add(_pnlModule)
        Controls.Add(_StatusStrip)
        InitRibbon()
        Controls.Add(_Menu)
        MainMenuStrip = _Menu

        ' These run after the panel and ribbon exist, so the module setup can place its navigator
        ' and pages into them.
        InitModules()
        InitImportExport()
        RefreshStatusBar()
    End Sub

    ''' <summary>Hosts the module navigator (frmMain.Modules.vb).</summary>
    Partial Private Sub InitModules()
    End Sub

    ''' <summary>The module selection commands (cMenu_Modulauswahl_*), in frmMain.Modules.vb.</summary>
    Partial Private Sub ModuleMenu_Clicked(MenuItem As eMenuConstants)
    End Sub

    ''' <summary>
    ''' Each entry stores its eMenuConstants member in Tag and its member name in Name, so one
    ''' handler serves all entries.
    ''' </summary>
    Private Sub AddMenu(MenuItem As eMenuConstants, Caption As String, Optional Parent As ToolStripMenuItem = Nothing)
        Dim Item As New ToolStripMenuItem(Caption) With {.Tag = MenuItem, .Name = MenuItem.ToString}
        ' The value is read back from Tag at click time, so the lambda captures nothing per item.
        AddHandler Item.Click, Sub(sender, e) Menu_Clicked(CType(CType(sender, ToolStripItem).Tag, eMenuConstants))
        ' Without a parent the entry goes into the application menu.
        CType(If(Parent, _AppMenu), ToolStripMenuItem).DropDownItems.Add(Item)
    End Sub

    ''' <summary>
    ''' Public, so a command value can also be routed here without a menu click.
    ''' </summary>
    Public Sub Menu_Clicked(MenuItem As eMenuConstants)
        Select Case MenuItem
            Case eMenuConstants.cMenu_AppMenu_Datenbank_wechseln
                ' The status bar is refreshed only when ConnectDataBase returns True.
                If clsStart.ConnectDataBase(_App, Me) Then RefreshStatusBar()

            Case eMenuConstants.cMenu_AppMenu_Benutzer_wechseln
                Using frm As New DevEx.frmLogin
                    frm.Application = _App
                    frm.ShowDialog(Me)
                End Using
                RefreshStatusBar()

            Case eMenuConstants.cMenu_AppMenu_Kennwort_aendern
                Using frm As New DevEx.frmEditLogin
                    frm.Application = _App
                    frm.ShowDialog(Me)
                End Using

            Case eMenuConstants.cMenu_AppMenu_CreateDataBase, eMenuConstants.cMenu_AppMenu_CreateDataBase_LocalDB
                Using frm As New DevEx.frmCreateDataBase(_App)
                    ' One dialog serves both create commands; the clicked member picks SQL Server
                    ' or LocalDB.
                    frm.DataBaseType = If(MenuItem = eMenuConstants.cMenu_AppMenu_CreateDataBase, eCreateDataBaseType.SQLServer, eCreateDataBaseType.SQLExpressLocalDB)
                    ' A cancelled creation ends here, before any connection attempt.
                    If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                End Using
                If clsStart.ConnectDataBase(_App, Me) Then RefreshStatusBar()

            Case eMenuConstants.cMenu_AppMenu_InitDataBase
                Using frm As New Assistents.DevEx.frmAssiInitDataBase(_App)
                    frm.ShowDialog(Me)
                End Using
                RefreshStatusBar()

            Case eMenuConstants.cMenu_AppMenu_Optionen
                Using frm As New BaseClasses.frmOptions
                    frm.Application = _App
                    ' The admin setting is a negative flag, so it is inverted for the dialog.
                    frm.ShowServerName = Not _App.Optionen.AdminSettings.IsNoShowServerName
                    If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                End Using
                ' The dialog saved its own copy of the options: the session and the reference page read them anew.
                _App.ResetOptionen()
                ' Only a reference page already created is updated.
                If _Pages.ContainsKey(UserControls.ShortcutBar.eModule.ReferenzPflege) Then
                    With CType(_Pages(UserControls.ShortcutBar.eModule.ReferenzPflege), ctlReferenzEditor)
                        .ResetOptionen()
                        .Init()
                    End With
                End If

            Case eMenuConstants.cMenu_Extras_EditIniFile
                Using frm As New DevEx.frmEditIniFile(_App)
                    frm.ShowDialog(Me)
                End Using

            Case eMenuConstants.cMenu_AppMenu_Hilfe
                _App.System.ShowHelp(eHelpContext.Allgemeines_Hilfe)

            Case eMenuConstants.cMenu_Hilfe_Fehlerprotokoll, eMenuConstants.cMenu_Hilfe_Aktionsprotokoll
                ' The logs are master data lists (tblErrorLog, tblLog) of the Stammdaten page, shown as a list, not the species tree.
                With CType(Navigate(UserControls.ShortcutBar.eModule.Stammdaten), ctlMasterData)
                    .IsShowArtenAsTree = False
                    .SetType(If(MenuItem = eMenuConstants.cMenu_Hilfe_Fehlerprotokoll, eMasterData.ErrorLog, eMasterData.ActionLog))
                End With

            Case eMenuConstants.cMenu_Hilfe_CreateMissingSpecies
                Using frm As New DevEx.frmCreateMissingSpecies With {.Application = _App}
                    frm.ShowDialog(Me)
                End Using

            Case eMenuConstants.cMenu_AppMenu_Beenden
                Close()

            ' These two ranges rely on the numeric order of eMenuConstants. Any member declared
            ' between the bounds is routed to that handler, so moving a member changes where it
            ' goes.
            Case eMenuConstants.cMenu_Import_MBCE To eMenuConstants.cMenu_Import_DropDown_Fremdformate
                ImportMenu_Clicked(MenuItem)

            Case eMenuConstants.cMenu_Export_Modulauswahl To eMenuConstants.cMenu_Export_Dropdown_FFH
                ExportMenu_Clicked(MenuItem)

            ' Every other value, including ones unknown here, goes to the module handler.
            Case Else
                ModuleMenu_Clicked(MenuItem)
        End Select
    End Sub

    ''' <summary>Puts a module's page into the window, in place of the one shown before.</summary>
    Public Sub ShowPage(NewPage As Control)
        ' Showing the same page again does nothing, not even a ribbon refresh.
        If NewPage Is _Page Then Exit Sub
        ' Layout is suspended so the panel lays out once, after the old page is removed and the
        ' new one added.
        _pnlModule.SuspendLayout()
        If _Page IsNot Nothing Then _pnlModule.Controls.Remove(_Page)
        _Page = NewPage
        If _Page IsNot Nothing Then
            ' Docking is set on each show, so a page always fills the panel whatever its own Dock
            ' value.
            _Page.Dock = DockStyle.Fill
            _pnlModule.Controls.Add(_Page)
        End If
        _pnlModule.ResumeLayout(True)
        ' Hides every tab but the new page's and updates its commands' enabled and checked state.
        ' With Nothing, every tab is hidden.
        RefreshRibbon()
    End Sub

    Public Sub RefreshStatusBar()
        _lblDataBase.Text = "Datenbank: " & _App.Database.DataBaseNameWithInstance
        ' A blank login leaves the label empty instead of showing the prefix alone.
        _lblUser.Text = If(_App.User.Login.Trim = "", "", "Benutzer: " & _App.User.Login)
        _lblLicense.Text = If(LicenseMessage.Trim = "", _App.Version.LicenseInfo, "Lizenz: " & LicenseMessage.Replace(vbNewLine, " "))
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Dialogs take System.MainWindow as their owner; it is set here once the window loads.
        _App.System.MainWindow = Me
        RefreshStatusBar()
    End Sub

    Private Sub _App_DataBaseChanged() Handles _App.DataBaseChanged
        RefreshStatusBar()
    End Sub

    Private Sub _App_UserChanged() Handles _App.UserChanged
        RefreshStatusBar()
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Logs off only when a session ID above zero was assigned.
        If _App.System.ID_Session > 0 Then _App.Session_LogOff()
    End Sub

End Class
