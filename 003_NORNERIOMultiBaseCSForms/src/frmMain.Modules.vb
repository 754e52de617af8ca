Imports NORNERIO.MultiBaseCS.UserControls

''' <summary>The module navigator (ShortcutBar) and the module pages it selects.</summary>
Partial Public Class frmMain

    Private WithEvents _ShortcutBar As ShortcutBar
    Private ReadOnly _Pages As New Dictionary(Of ShortcutBar.eModule, Control)

    Public ReadOnly Property Navigator As ShortcutBar
        Get
            Return _ShortcutBar
        End Get
    End Property

    Private Sub InitModules()
        _ShortcutBar = New ShortcutBar With {.Dock = DockStyle.Left}
        _ShortcutBar.Width = _ShortcutBar.FixedWidth
        _ShortcutBar.Application = _App
        Controls.Add(_ShortcutBar)
        ' Docked after the menu and status bar, before the page area that fills the rest.
        Controls.SetChildIndex(_ShortcutBar, 1)
        _ShortcutBar.Init()
    End Sub

    ''' <summary>Shows the page of a module, created on its first call and kept for the next.</summary>
    Public Sub ShowModule(Modul As ShortcutBar.eModule)
        Dim NewPage As Control = Nothing
        If Not _Pages.TryGetValue(Modul, NewPage) Then
            NewPage = CreatePage(Modul)
            If NewPage IsNot Nothing Then _Pages.Add(Modul, NewPage)
        End If
        ShowPage(NewPage)
    End Sub

    ''' <summary>The page of each module whose control is in the build; Nothing for the others.</summary>
    Private Function CreatePage(Modul As ShortcutBar.eModule) As Control
        Select Case Modul
            Case ShortcutBar.eModule.Explorer
                Return New frmExplorer With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Visible = True}
        End Select
        Return Nothing
    End Function

    Private Sub _ShortcutBar_SelectedChanged(nPage As ShortcutBar.eModule, ByRef bCancel As Boolean) Handles _ShortcutBar.SelectedChanged
        ShowModule(nPage)
    End Sub

    Private Sub _ShortcutBar_RefreshStatusBar(sStatusText As String) Handles _ShortcutBar.RefreshStatusBar
        _lblStatus.Text = sStatusText
    End Sub

End Class
