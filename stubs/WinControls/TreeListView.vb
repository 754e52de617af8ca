' Stand-in for the WinControls.ListView TreeListView, written from this repository's callers (called members only).
' The tree of nodes is shown in a details ListView: every node is one row, indented by its level.
Imports System.Drawing
Imports System.Windows.Forms

Namespace WinControls.ListView.Enums
    Public Enum BorderStyleType
        None
        FixedSingle
        Fixed3D
    End Enum
End Namespace

Namespace WinControls.ListView

    Public Class ContainerListViewObject
        Public Property Text As String
        Public Property Tag As Object
        Public Property TextAlign As HorizontalAlignment
        Public ReadOnly Property SubItems As New ContainerListViewSubItemCollection
        Friend Row As ListViewItem

        Public Sub New(Optional text As String = "")
            Me.Text = text
        End Sub

        ''' <summary>The sub item (column after the first) at a point of the view, or Nothing.</summary>
        Public Function GetSubItemAt(x As Integer, y As Integer) As ContainerListViewSubItem
            If Row Is Nothing Then Return Nothing
            Dim hit = Row.ListView.HitTest(x, y)
            If hit.Item IsNot Row OrElse hit.SubItem Is Nothing Then Return Nothing
            Dim i = Row.SubItems.IndexOf(hit.SubItem)
            If i < 1 OrElse i > SubItems.Count Then Return Nothing
            Return SubItems(i - 1)
        End Function

        Public Class ContainerListViewSubItemCollection
            Inherits List(Of ContainerListViewSubItem)
            Public Overloads Sub Add(text As String)
                Add(New ContainerListViewSubItem(text))
            End Sub
        End Class

        Public Class ContainerListViewSubItem
            Public Property Text As String
            Public Property Tag As Object
            Public Property TextAlign As HorizontalAlignment
            Public Sub New(Optional text As String = "")
                Me.Text = text
            End Sub
        End Class
    End Class

    Public Class TreeListNodeCollection
        Inherits System.Collections.ObjectModel.Collection(Of TreeListNode)
        Friend OwnerView As TreeListView
        Friend OwnerNode As TreeListNode

        ''' <summary>
        ''' imageIndex and selectedImageIndex are ignored, so the new node gets no image, while the
        ''' library's tree list sets both on the node it adds.
        ''' </summary>
        Public Overloads Function Add(text As String, imageIndex As Integer, selectedImageIndex As Integer) As TreeListNode
            Dim n As New TreeListNode(text)
            Add(n)
            Return n
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As TreeListNode)
            item.Parent = OwnerNode
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            Dim v = If(OwnerView, OwnerNode?.View)
            v?.Rebuild()
        End Sub
    End Class

    Public Class TreeListNode
        Inherits ContainerListViewObject
        Public ReadOnly Property Nodes As New TreeListNodeCollection
        Friend Property Parent As TreeListNode
        Friend RootView As TreeListView

        Public Sub New(Optional text As String = "")
            MyBase.New(text)
            Nodes.OwnerNode = Me
        End Sub

        Friend ReadOnly Property View As TreeListView
            Get
                Return If(Parent Is Nothing, RootView, Parent.View)
            End Get
        End Property
    End Class

    Public Class TreeListView
        Inherits System.Windows.Forms.ListView
        Public ReadOnly Property Nodes As New TreeListNodeCollection
        Public Property RowSelectColor As Color
        Public Shadows Property BorderStyle As Enums.BorderStyleType
        Public Property CheckBoxSelection As ItemActivation
        Public Property ColumnHeaderStyles As ColumnHeaderStyle
        Public Property DefaultFolderImages As Boolean
        Public Property DefaultImageIndex As Integer
        Public Property DefaultSelectedImageIndex As Integer
        Public Property ShowLines As Boolean
        Public Property ShowPlusMinus As Boolean
        Public Property ShowRootLines As Boolean

        Public Sub New()
            View = System.Windows.Forms.View.Details
            FullRowSelect = True
            Nodes.OwnerView = Me
        End Sub

        ''' <summary>The node shown at a point of the view, or Nothing.</summary>
        Public Shadows Function GetItemAt(x As Integer, y As Integer) As ContainerListViewObject
            Return TryCast(MyBase.GetItemAt(x, y)?.Tag, ContainerListViewObject)
        End Function

        ''' <summary>
        ''' Every node at every level is always listed as a row, only indented by its depth. The
        ''' stub cannot collapse a node, and ShowLines, ShowPlusMinus and ShowRootLines are only
        ''' stored, so no tree lines or plus/minus boxes are drawn as in the library's control.
        ''' </summary>
        Friend Sub Rebuild()
            Items.Clear()
            For Each n In Nodes
                n.RootView = Me
                AddRows(n, 0)
            Next
        End Sub

        Private Sub AddRows(n As TreeListNode, level As Integer)
            Dim row As New ListViewItem(n.Text) With {.Tag = n, .IndentCount = level}
            For Each s In n.SubItems
                row.SubItems.Add(s.Text)
            Next
            n.Row = row
            Items.Add(row)
            For Each c In n.Nodes
                AddRows(c, level + 1)
            Next
        End Sub
    End Class
End Namespace
