' A form that hosts an ExplorerBrowser control, driven by three settings: the folder to show,
' whether the navigation pane is visible, and whether subfolders are listed. Each setter stores
' its value and calls RefreshExplorer, which reapplies all three settings and navigates again. The
' constructor does the same once. When a navigation finishes, the shown location is written back
' to the folder field, so CurrentFolder reflects where the user browsed.
Imports Microsoft.WindowsAPICodePack.Controls
Imports Microsoft.WindowsAPICodePack.Controls.WindowsForms
Imports Microsoft.WindowsAPICodePack.Shell

Public Class frmExplorer

    Private _CurrentFolder As String = ""
    Private _NavigationVisible As Boolean = True
    Private _IsSubFoldersVisible As Boolean = True

    Public ReadOnly Property hWnd() As Integer
        Get
            Return Handle
        End Get
    End Property

    ''' <summary>
    ''' Each assignment re-runs RefreshExplorer and navigates again, even when the value is
    ''' unchanged.
    ''' </summary>
    Public Property IsSubFoldersVisible() As Boolean
        Get
            Return _IsSubFoldersVisible
        End Get
        Set(ByVal value As Boolean)
            _IsSubFoldersVisible = value
            RefreshExplorer()
        End Set
    End Property


    Public Property NavigationVisible() As Boolean
        Get
            Return _NavigationVisible
        End Get
        Set(ByVal value As Boolean)
            _NavigationVisible = value
            RefreshExplorer()
        End Set
    End Property

    Public Property CurrentFolder() As String
        Get
            Return _CurrentFolder
        End Get
        Set(ByVal value As String)
            _CurrentFolder = value
            RefreshExplorer()
        End Set
    End Property

    ''' <summary>
    ''' RefreshExplorer needs the control built by InitializeComponent; with the defaults it opens
    ''' the user's files with the navigation pane and subfolders shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        RefreshExplorer()
    End Sub

    Private Sub RefreshExplorer()
        If _NavigationVisible Then
            ExplorerBrowser.NavigationOptions.PaneVisibility.Navigation = PaneVisibilityState.Show
        Else
            ExplorerBrowser.NavigationOptions.PaneVisibility.Navigation = PaneVisibilityState.Hide
        End If
        ' A whitespace-only path such as "  " counts as empty.
        If _CurrentFolder.Trim = "" Then
            ExplorerBrowser.Navigate(KnownFolders.UsersFiles)
        Else
            ' Any failure to parse or open the path falls back to the user's files. The stored
            ' path stays unchanged until NavigationComplete records the folder actually shown.
            Try
                ExplorerBrowser.Navigate(ShellObject.FromParsingName(_CurrentFolder))
            Catch ex As Exception
                ExplorerBrowser.Navigate(KnownFolders.UsersFiles)
            End Try
        End If
        ' The flag is inverted here: a False flag sets NoSubfolders to True.
        If _IsSubFoldersVisible Then
            ExplorerBrowser.ContentOptions.NoSubfolders = False
        Else
            ExplorerBrowser.ContentOptions.NoSubfolders = True
        End If
      

        ExplorerBrowser.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the field rather than the property, so recording the location does not trigger
    ''' another refresh and navigation.
    ''' </summary>
    Private Sub ExplorerBrowser_LocationChanged(sender As Object, e As EventArgs) Handles ExplorerBrowser.NavigationComplete
        _CurrentFolder = ExplorerBrowser.NavigationLog.CurrentLocation.ToString
    End Sub
End Class
