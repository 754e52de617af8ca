' Stand-in for the DevExpress file explorer pieces (BreadCrumbEdit path events, XtraDialogs FileExplorerAssistant and its tree/list extensions), written from this repository's callers (part 010 DateiExplorer); the file system is read with System.IO.
Imports System.ComponentModel

Namespace DevExpress.XtraEditors

    Public Enum BreadCrumbMode
        Edit = 0
        [Select] = 1
    End Enum

    Public Enum BreadCrumbValidatePathResult
        Accept = 0
        Cancel = 1
    End Enum

    Public Class BreadCrumbPathChangedEventArgs
        Inherits EventArgs
        Public Sub New(oldPath As String, path As String)
            Me.OldPath = oldPath : Me.Path = path
        End Sub
        Public ReadOnly Property OldPath As String
        Public ReadOnly Property Path As String
    End Class

    Public Class BreadCrumbValidatePathEventArgs
        Inherits EventArgs
        Public Sub New(path As String)
            Me.Path = path
        End Sub
        Public ReadOnly Property Path As String
        Public Property ValidationResult As BreadCrumbValidatePathResult = BreadCrumbValidatePathResult.Accept
    End Class

    Public Class BreadCrumbPathRejectedEventArgs
        Inherits EventArgs
        Public Sub New(path As String)
            Me.Path = path
        End Sub
        Public ReadOnly Property Path As String
    End Class

    Public Class BreadCrumbQueryChildNodesEventArgs
        Inherits EventArgs
        Public Sub New(node As BreadCrumbNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As BreadCrumbNode
    End Class

    Partial Public Class BreadCrumbNode
        Public Sub New(caption As String, value As Object, persistent As Boolean)
            Me.New(caption)
            Me.Value = value
            Me.Persistent = persistent
        End Sub
        Public Property Value As Object
        Public Property Persistent As Boolean
        ''' <summary>The node above; Nothing for a node on the top level.</summary>
        Public ReadOnly Property Parent As BreadCrumbNode
            Get
                Return If(ParentNode Is Nothing OrElse ParentNode.IsRoot, Nothing, ParentNode)
            End Get
        End Property
    End Class

    Partial Public Class BreadCrumbNodeCollection
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class BreadCrumbEdit
        Public Event PathChanged(sender As Object, e As BreadCrumbPathChangedEventArgs)
        Public Property SelectionStart As Integer
        Public Property SelectionLength As Integer

        ''' <summary>Asks for the node's children, then lists them in a menu; a pick selects that child.</summary>
        Friend Sub ZeigeKinder(node As BreadCrumbNode, anker As Control)
            Properties.RaiseQueryChildNodes(Me, node)
            Properties.RaiseNodeDropDown(Me, node)
            Dim m As New ContextMenuStrip
            Dim kinder = node.ChildNodes.ToList()
            If Properties.SortNodesByCaption Then kinder = kinder.OrderBy(Function(k) k.Caption, StringComparer.CurrentCultureIgnoreCase).ToList()
            For Each k In kinder
                Dim kind = k
                m.Items.Add(k.Caption, Nothing, Sub() SelectedNode = kind)
            Next
            If m.Items.Count > 0 Then m.Show(anker, New Point(0, anker.Height))
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemBreadCrumbEdit
        Public Property SortNodesByCaption As Boolean
        Public Property BreadCrumbMode As DevExpress.XtraEditors.BreadCrumbMode = DevExpress.XtraEditors.BreadCrumbMode.Select
        ''' <summary>The remembered paths offered in the drop-down (QueryPopUp fills them).</summary>
        Public ReadOnly Property Items As New DevExpress.XtraEditors.Controls.ComboBoxItemCollection(New ComboBox)
        Public Event QueryChildNodes(sender As Object, e As DevExpress.XtraEditors.BreadCrumbQueryChildNodesEventArgs)
        Public Event NodeDropDownButtonClick As DevExpress.XtraEditors.BreadCrumbNodeClickEventHandler
        Public Event ValidatePath(sender As Object, e As DevExpress.XtraEditors.BreadCrumbValidatePathEventArgs)
        Public Event PathRejected(sender As Object, e As DevExpress.XtraEditors.BreadCrumbPathRejectedEventArgs)
        Public Event QueryPopUp(sender As Object, e As CancelEventArgs)

        Friend Sub RaiseQueryChildNodes(sender As Object, node As DevExpress.XtraEditors.BreadCrumbNode)
            RaiseEvent QueryChildNodes(sender, New DevExpress.XtraEditors.BreadCrumbQueryChildNodesEventArgs(node))
        End Sub
        Friend Sub RaiseNodeDropDown(sender As Object, node As DevExpress.XtraEditors.BreadCrumbNode)
            RaiseEvent NodeDropDownButtonClick(sender, New DevExpress.XtraEditors.BreadCrumbNodeClickEventArgs(node))
        End Sub
        Friend Function RaiseValidatePath(sender As Object, path As String) As Boolean
            Dim e As New DevExpress.XtraEditors.BreadCrumbValidatePathEventArgs(path)
            RaiseEvent ValidatePath(sender, e)
            Return e.ValidationResult = DevExpress.XtraEditors.BreadCrumbValidatePathResult.Accept AndAlso FindNode(path) IsNot Nothing
        End Function
        Friend Sub RaisePathRejected(sender As Object, path As String)
            RaiseEvent PathRejected(sender, New DevExpress.XtraEditors.BreadCrumbPathRejectedEventArgs(path))
        End Sub
        Public Sub RaiseQueryPopUp(sender As Object, e As CancelEventArgs)
            RaiseEvent QueryPopUp(sender, e)
        End Sub

        ''' <summary>The node whose chain of values (or captions) spells the path.</summary>
        Friend Function FindNode(path As String) As DevExpress.XtraEditors.BreadCrumbNode
            Dim teile = path.Split({PathSeparator}, StringSplitOptions.RemoveEmptyEntries)
            Dim ebene = Nodes
            Dim gefunden As DevExpress.XtraEditors.BreadCrumbNode = Nothing
            For Each t In teile
                gefunden = ebene.FirstOrDefault(Function(n) String.Equals(Convert.ToString(n.Value), t, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(n.Caption, t, StringComparison.OrdinalIgnoreCase))
                If gefunden Is Nothing Then Return Nothing
                ebene = gefunden.ChildNodes
            Next
            Return gefunden
        End Function
    End Class

End Namespace

Namespace DevExpress.Dialogs.Core.View
    Public Enum ViewMode
        Details = 104
        Tiles = 206
        LargeIcons = 331
        List = 403
    End Enum
End Namespace

Namespace DevExpress.Dialogs.Core.ViewModel
    Public Enum DataSourceItemsType
        All = 0
        Folders = 1
    End Enum

    Public Class ListViewViewModel
        Private viewStateIsDirty As Boolean
        Private _Mode As DevExpress.Dialogs.Core.View.ViewMode = DevExpress.Dialogs.Core.View.ViewMode.Details
        Public Property PredefinedViewMode As DevExpress.Dialogs.Core.View.ViewMode
            Get
                Return _Mode
            End Get
            Set(value As DevExpress.Dialogs.Core.View.ViewMode)
                _Mode = value
                viewStateIsDirty = True
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.Dialogs.Core.Items
    ''' <summary>A folder of the file system (FullPath) or a special folder without a path (Identifier).</summary>
    Public Class ShellItem
        Public Sub New(fullPath As String, identifier As String)
            Me.FullPath = fullPath : Me.Identifier = identifier
        End Sub
        Public ReadOnly Property FullPath As String
        Public ReadOnly Property Identifier As String
        Public ReadOnly Property DisplayName As String
            Get
                Dim n = IO.Path.GetFileName(If(FullPath, "").TrimEnd(IO.Path.DirectorySeparatorChar))
                Return If(n = "", If(FullPath <> "", FullPath, Identifier), n)
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraDialogs.FileExplorerExtensions
    Public Class CurrentItemChangedEventArgs
        Inherits EventArgs
        Public Sub New(item As DevExpress.Dialogs.Core.Items.ShellItem)
            CurrentItem = item
        End Sub
        Public ReadOnly Property CurrentItem As DevExpress.Dialogs.Core.Items.ShellItem
    End Class

    Public Class EnvironmentSpecialFolderNode
        Public Sub New(folder As Environment.SpecialFolder)
            Me.Folder = folder
        End Sub
        Public ReadOnly Property Folder As Environment.SpecialFolder
    End Class

    ''' <summary>Shows the folders of the file system in a TreeList (a TreeView); selecting one reports it as the current item.</summary>
    Public Class TreeListExtension
        Private ReadOnly _Tree As DevExpress.XtraTreeList.TreeList
        Public Event CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs)
        Public Property ItemsType As DevExpress.Dialogs.Core.ViewModel.DataSourceItemsType
        Public ReadOnly Property RootNodes As New List(Of EnvironmentSpecialFolderNode)

        Friend Sub New(tree As DevExpress.XtraTreeList.TreeList)
            _Tree = tree
            AddHandler _Tree.BeforeExpand, Sub(o, e) Fuellen(e.Node)
            AddHandler _Tree.AfterSelect, Sub(o, e)
                                              Dim p = TryCast(e.Node?.Tag, String)
                                              If p IsNot Nothing Then RaiseEvent CurrentItemChanged(Me, New CurrentItemChangedEventArgs(New DevExpress.Dialogs.Core.Items.ShellItem(p, p)))
                                          End Sub
        End Sub

        Public Sub RefreshData()
            _Tree.Nodes.Clear()
            Dim wurzeln As New List(Of String)
            For Each r In RootNodes
                Dim p = Environment.GetFolderPath(r.Folder)
                If p <> "" Then wurzeln.Add(p)
            Next
            Try
                wurzeln.AddRange(IO.DriveInfo.GetDrives().Where(Function(d) d.IsReady).Select(Function(d) d.RootDirectory.FullName))
            Catch ex As Exception
            End Try
            For Each p In wurzeln.Distinct()
                Dim n As New TreeNode(If(IO.Path.GetFileName(p.TrimEnd(IO.Path.DirectorySeparatorChar)), "") & "") With {.Tag = p}
                If n.Text = "" Then n.Text = p
                n.Nodes.Add(New TreeNode("…"))
                _Tree.Nodes.Add(n)
            Next
        End Sub

        Private Shared Sub Fuellen(n As TreeNode)
            Dim p = TryCast(n.Tag, String)
            If p Is Nothing Then Return
            n.Nodes.Clear()
            Try
                For Each d In New IO.DirectoryInfo(p).GetDirectories().OrderBy(Function(x) x.Name)
                    If (d.Attributes And IO.FileAttributes.Hidden) <> 0 Then Continue For
                    Dim k As New TreeNode(d.Name) With {.Tag = d.FullName}
                    k.Nodes.Add(New TreeNode("…"))
                    n.Nodes.Add(k)
                Next
            Catch ex As Exception
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Lists the folders and files of the current folder in a GridControl (a DataGridView) and keeps
    ''' the back/forward history; a double click on a folder opens it.
    ''' </summary>
    Public Class GridControlExtension
        Private ReadOnly _Grid As DevExpress.XtraGrid.GridControl
        Private ReadOnly _Zurueck As New Stack(Of DevExpress.Dialogs.Core.Items.ShellItem)
        Private ReadOnly _Vor As New Stack(Of DevExpress.Dialogs.Core.Items.ShellItem)
        Private _Aktuell As DevExpress.Dialogs.Core.Items.ShellItem
        Private _MultiSelect As Boolean
        Private ReadOnly Property ViewModel As New DevExpress.Dialogs.Core.ViewModel.ListViewViewModel

        Public Event CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs)
        Public Event AllowGoBackChanged As EventHandler
        Public Event AllowGoForwardChanged As EventHandler
        Public Event AllowGoUpChanged As EventHandler

        Friend Sub New(grid As DevExpress.XtraGrid.GridControl)
            _Grid = grid
            AddHandler _Grid.CellDoubleClick, Sub(o, e)
                                                  If e.RowIndex < 0 OrElse e.RowIndex >= _Grid.Rows.Count Then Return
                                                  Dim p = TryCast(CType(_Grid.Rows(e.RowIndex).DataBoundItem, DataRowView)?.Item("Pfad"), String)
                                                  If p IsNot Nothing AndAlso IO.Directory.Exists(p) Then SetCurrentPath(p)
                                              End Sub
        End Sub

        ''' <summary>
        ''' This value is only stored: nothing in this class reads it, so the list keeps the same
        ''' columns in every mode. In DevExpress the mode switches the list between details, tiles,
        ''' large icons and a plain list.
        ''' </summary>
        Public Property ViewMode As DevExpress.Dialogs.Core.View.ViewMode = DevExpress.Dialogs.Core.View.ViewMode.Details
        Public Property DefaultSorting As String = ""
        Public Property MultiSelect As Boolean
            Get
                Return _MultiSelect
            End Get
            Set(value As Boolean)
                _MultiSelect = value
                _Grid.MultiSelect = value
            End Set
        End Property
        Public ReadOnly Property CurrentItem As DevExpress.Dialogs.Core.Items.ShellItem
            Get
                Return _Aktuell
            End Get
        End Property
        Public ReadOnly Property CanGoBack As Boolean
            Get
                Return _Zurueck.Count > 0
            End Get
        End Property
        Public ReadOnly Property CanGoForward As Boolean
            Get
                Return _Vor.Count > 0
            End Get
        End Property
        Public ReadOnly Property CanGoUp As Boolean
            Get
                Return _Aktuell IsNot Nothing AndAlso Not String.IsNullOrEmpty(_Aktuell.FullPath) AndAlso IO.Directory.GetParent(_Aktuell.FullPath) IsNot Nothing
            End Get
        End Property

        Public Sub SetCurrentPath(path As String)
            SetCurrentItem(New DevExpress.Dialogs.Core.Items.ShellItem(IO.Path.GetFullPath(path), path))
        End Sub
        Public Sub SetCurrentSpecialFolder(folder As Environment.SpecialFolder)
            Dim p = Environment.GetFolderPath(folder)
            If p <> "" Then SetCurrentPath(p)
        End Sub
        Public Sub SetCurrentItem(item As DevExpress.Dialogs.Core.Items.ShellItem)
            If _Aktuell IsNot Nothing Then _Zurueck.Push(_Aktuell)
            _Vor.Clear()
            Wechseln(item)
        End Sub
        Public Sub GoBack()
            If Not CanGoBack Then Return
            _Vor.Push(_Aktuell)
            Wechseln(_Zurueck.Pop())
        End Sub
        Public Sub GoForward()
            If Not CanGoForward Then Return
            _Zurueck.Push(_Aktuell)
            Wechseln(_Vor.Pop())
        End Sub
        Public Sub GoUp()
            If Not CanGoUp Then Return
            SetCurrentPath(IO.Directory.GetParent(_Aktuell.FullPath).FullName)
        End Sub

        Private Sub Wechseln(item As DevExpress.Dialogs.Core.Items.ShellItem)
            _Aktuell = item
            RefreshData()
            RaiseEvent CurrentItemChanged(Me, New CurrentItemChangedEventArgs(item))
            RaiseEvent AllowGoBackChanged(Me, EventArgs.Empty)
            RaiseEvent AllowGoForwardChanged(Me, EventArgs.Empty)
            RaiseEvent AllowGoUpChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub RefreshData()
            Dim t As New DataTable
            t.Columns.Add("Name", GetType(String))
            t.Columns.Add("Typ", GetType(String))
            t.Columns.Add("Größe", GetType(Long))
            t.Columns.Add("Geändert", GetType(Date))
            t.Columns.Add("Pfad", GetType(String))
            If _Aktuell IsNot Nothing AndAlso Not String.IsNullOrEmpty(_Aktuell.FullPath) Then
                Try
                    Dim d As New IO.DirectoryInfo(_Aktuell.FullPath)
                    For Each u In d.GetDirectories()
                        t.Rows.Add(u.Name, "Ordner", DBNull.Value, u.LastWriteTime, u.FullName)
                    Next
                    For Each f In d.GetFiles()
                        t.Rows.Add(f.Name, f.Extension, f.Length, f.LastWriteTime, f.FullName)
                    Next
                Catch ex As Exception
                End Try
            End If
            If Not String.IsNullOrEmpty(DefaultSorting) Then
                Try
                    t.DefaultView.Sort = DefaultSorting
                Catch ex As Exception
                End Try
            End If
            _Grid.DataSource = t.DefaultView
            If _Grid.Columns.Contains("Pfad") Then _Grid.Columns("Pfad").Visible = False
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraDialogs
    ''' <summary>Joins a tree and a list to the file system; Attach hands back the extension that drives each.</summary>
    Public Class FileExplorerAssistant
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property Form As Control
        Public ReadOnly Property IsDesignMode As Boolean
            Get
                Return DesignMode
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Function Attach(grid As DevExpress.XtraGrid.GridControl, setup As Action(Of FileExplorerExtensions.GridControlExtension)) As FileExplorerExtensions.GridControlExtension
            Dim x As New FileExplorerExtensions.GridControlExtension(grid)
            setup?.Invoke(x)
            Return x
        End Function

        Public Function Attach(tree As DevExpress.XtraTreeList.TreeList, setup As Action(Of FileExplorerExtensions.TreeListExtension)) As FileExplorerExtensions.TreeListExtension
            Dim x As New FileExplorerExtensions.TreeListExtension(tree)
            setup?.Invoke(x)
            x.RefreshData()
            Return x
        End Function
    End Class
End Namespace
