' Opens the menus that belong to pages when the navigator asks for them. For each menu kind, the
' handler first navigates to the page that owns the menu, which selects it in the bar and builds
' it if needed, and then opens the page's own context menu at the given X and Y.
Imports NORNERIO.MultiBaseCS.UserControls

Partial Public Class frmMain

    ''' <summary>The navigator's menu buttons open their page's menu: Monitoring Wolf's "Neue Beobachtung", the master
    ''' data actions and BatBase's ringing and recovery actions.</summary>
    Private Sub _ShortcutBar_ShowContextMenu_MonitoringWolf(nMenu As ShortcutBar.eShortcutBarContextMenu, X As Integer, Y As Integer) Handles _ShortcutBar.ShowContextMenu
        ' Navigate runs before the menu opens, so the page is selected and shown first. Menu kinds
        ' not listed here are ignored.
        Select Case nMenu
            Case ShortcutBar.eShortcutBarContextMenu.MonitoringWolfNeueBeobachtung
                CType(Navigate(ShortcutBar.eModule.MonitoringWolf), ctlMonitoring).ShowContextMenu_NeueBeobachtung(X, Y, ToolStripDropDownDirection.BelowRight)
            Case ShortcutBar.eShortcutBarContextMenu.Stammdaten
                CType(Navigate(ShortcutBar.eModule.Stammdaten), ctlMasterData).ShowContextMenu(X, Y)
            Case ShortcutBar.eShortcutBarContextMenu.BatBaseAktionenBeringung
                CType(Navigate(ShortcutBar.eModule.BatBase), BatBase.ctlBatBase).ShowContextMenu_Beringung(X, Y)
            Case ShortcutBar.eShortcutBarContextMenu.BatBaseAktionenWiederfund
                CType(Navigate(ShortcutBar.eModule.BatBase), BatBase.ctlBatBase).ShowContextMenu_Wiederfunde(X, Y)
        End Select
    End Sub

End Class
