Imports NORNERIO.MultiBaseCS.UserControls

Partial Public Class frmMain

    ''' <summary>The navigator's "Neue Beobachtung" button of Monitoring Wolf opens the page's new-observation menu.</summary>
    Private Sub _ShortcutBar_ShowContextMenu_MonitoringWolf(nMenu As ShortcutBar.eShortcutBarContextMenu, X As Integer, Y As Integer) Handles _ShortcutBar.ShowContextMenu
        If nMenu <> ShortcutBar.eShortcutBarContextMenu.MonitoringWolfNeueBeobachtung Then Exit Sub
        CType(Navigate(ShortcutBar.eModule.MonitoringWolf), ctlMonitoring).ShowContextMenu_NeueBeobachtung(X, Y, ToolStripDropDownDirection.BelowRight)
    End Sub

End Class
