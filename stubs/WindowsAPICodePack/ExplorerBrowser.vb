' Stand-in for the Windows API Code Pack explorer browser and shell objects (Microsoft.WindowsAPICodePack.Shell / .Controls), written from this repository's callers (part 003).
' There is no Windows shell here: a shell object is a file system path, and the browser lists a folder's entries in a WinForms ListView.
Namespace Microsoft.WindowsAPICodePack.Shell

    Public Class ShellObject
        Public ReadOnly Property ParsingName As String

        Friend Sub New(Path As String)
            ParsingName = Path
        End Sub

        ''' <summary>The object at a path; an error when nothing exists there.</summary>
        Public Shared Function FromParsingName(ParsingName As String) As ShellObject
            Dim Full = IO.Path.GetFullPath(ParsingName)
            If Not IO.Directory.Exists(Full) AndAlso Not IO.File.Exists(Full) Then Throw New IO.FileNotFoundException("Das Objekt wurde nicht gefunden.", ParsingName)
            Return New ShellObject(Full)
        End Function

        Public Overrides Function ToString() As String
            Return ParsingName
        End Function
    End Class

    Public NotInheritable Class KnownFolders
        Public Shared ReadOnly Property UsersFiles As ShellObject
            Get
                Return New ShellObject(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile))
            End Get
        End Property
    End Class

End Namespace

Namespace Microsoft.WindowsAPICodePack.Controls

    Public Enum PaneVisibilityState
        DoNotCare
        Hide
        Show
    End Enum

    Public Class ExplorerBrowserPaneVisibility
        ''' <summary>
        ''' Only stored here: the stub has no navigation pane, while in the shell explorer browser
        ''' Hide or Show sets that pane's visibility.
        ''' </summary>
        Public Property Navigation As PaneVisibilityState = PaneVisibilityState.DoNotCare
    End Class

    Public Class ExplorerBrowserNavigationOptions
        Public ReadOnly Property PaneVisibility As New ExplorerBrowserPaneVisibility
    End Class

    Public Class ExplorerBrowserContentOptions
        Friend Changed As Action
        Private _NoSubfolders As Boolean

        Public Property NoSubfolders As Boolean
            Get
                Return _NoSubfolders
            End Get
            Set(value As Boolean)
                If value = _NoSubfolders Then Exit Property
                _NoSubfolders = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property
    End Class

    Public Class ExplorerBrowserNavigationLog
        Public Property CurrentLocation As Microsoft.WindowsAPICodePack.Shell.ShellObject
    End Class

End Namespace

Namespace Microsoft.WindowsAPICodePack.Controls.WindowsForms

    ''' <summary>Folder view: lists the current folder (subfolders unless NoSubfolders, then files); a double-click opens a subfolder.</summary>
    Public Class ExplorerBrowser
        Inherits ListView

        ''' <summary>
        ''' Kept but never used, while the real control saves its view state under this bag name.
        ''' </summary>
        Public Property PropertyBagName As String = ""
        Public ReadOnly Property NavigationOptions As New ExplorerBrowserNavigationOptions
        Public ReadOnly Property ContentOptions As New ExplorerBrowserContentOptions
        Public ReadOnly Property NavigationLog As New ExplorerBrowserNavigationLog
        Public Event NavigationComplete As EventHandler

        Public Sub New()
            ' The real control hosts the Windows shell view, with icons, columns and context
            ' menus; this stub shows only entry names in a list.
            View = View.List
            ContentOptions.Changed = AddressOf ShowLocation
        End Sub

        Public Sub Navigate(ShellObject As Microsoft.WindowsAPICodePack.Shell.ShellObject)
            NavigationLog.CurrentLocation = ShellObject
            ShowLocation()
            RaiseEvent NavigationComplete(Me, EventArgs.Empty)
        End Sub

        Private Sub ShowLocation()
            Items.Clear()
            If NavigationLog.CurrentLocation Is Nothing Then Exit Sub
            Dim Folder = NavigationLog.CurrentLocation.ParsingName
            If Not IO.Directory.Exists(Folder) Then Exit Sub
            BeginUpdate()
            If Not ContentOptions.NoSubfolders Then
                For Each d In IO.Directory.GetDirectories(Folder).OrderBy(Function(x) x)
                    Items.Add(New ListViewItem(IO.Path.GetFileName(d)) With {.Tag = d})
                Next
            End If
            For Each f In IO.Directory.GetFiles(Folder).OrderBy(Function(x) x)
                Items.Add(New ListViewItem(IO.Path.GetFileName(f)) With {.Tag = f})
            Next
            EndUpdate()
        End Sub

        ''' <summary>
        ''' Only subfolders react to a double-click here, and a double-clicked file is not opened,
        ''' unlike the shell view, which runs the item's default action.
        ''' </summary>
        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedItems.Count = 1 AndAlso IO.Directory.Exists(CStr(SelectedItems(0).Tag)) Then
                Navigate(Microsoft.WindowsAPICodePack.Shell.ShellObject.FromParsingName(CStr(SelectedItems(0).Tag)))
            End If
        End Sub
    End Class

End Namespace
