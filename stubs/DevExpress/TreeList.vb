' Stand-in for DevExpress XtraTreeList, written from this repository's callers (part 010); not the vendor's code.
' The tree list hands on to a TreeView: each node is a TreeNode that also keeps one value per column.

Namespace DevExpress.XtraTreeList.Columns

    ''' <summary>A column of the tree list; the node text shows the value of the first column.</summary>
    Partial Public Class TreeListColumn
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Name As String = ""
        ''' <summary>
        ''' Visible, VisibleIndex and Width are only stored in this stub. The TreeView draws one
        ''' label per node and no columns, unlike DevExpress, which shows a cell for each visible
        ''' column.
        ''' </summary>
        Public Property Visible As Boolean = True
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 100
        Friend Property TreeList As DevExpress.XtraTreeList.TreeList
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                If TreeList Is Nothing Then Return -1
                Return TreeList.Columns.IndexOf(Me)
            End Get
        End Property
    End Class

    Partial Public Class TreeListColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of TreeListColumn)
        Private ReadOnly _Owner As DevExpress.XtraTreeList.TreeList
        Friend Sub New(owner As DevExpress.XtraTreeList.TreeList)
            _Owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As TreeListColumn)
            MyBase.InsertItem(index, item)
            item.TreeList = _Owner
        End Sub
        Public Sub AddRange(columns As TreeListColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub
        Public Function AddField(fieldName As String) As TreeListColumn
            Dim c As New TreeListColumn With {.FieldName = fieldName, .Caption = fieldName, .VisibleIndex = Count}
            Add(c)
            Return c
        End Function
        Public Function ColumnByFieldName(fieldName As String) As TreeListColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Nodes

    ''' <summary>A node: a TreeNode with one value per column of its tree list.</summary>
    Partial Public Class TreeListNode
        Inherits TreeNode

        Private ReadOnly _Werte As New Dictionary(Of Integer, Object)

        Public Sub New()
        End Sub

        Public ReadOnly Property TreeList As DevExpress.XtraTreeList.TreeList
            Get
                Return TryCast(TreeView, DevExpress.XtraTreeList.TreeList)
            End Get
        End Property

        Public ReadOnly Property ParentNode As TreeListNode
            Get
                Return TryCast(Parent, TreeListNode)
            End Get
        End Property

        Public Property SelectImageIndex As Integer
            Get
                Return SelectedImageIndex
            End Get
            Set(value As Integer)
                SelectedImageIndex = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Function GetValue(column As DevExpress.XtraTreeList.Columns.TreeListColumn) As Object
            Return GetValue(Spalte(column))
        End Function

        Public Function GetValue(columnIndex As Integer) As Object
            Dim v As Object = Nothing
            If _Werte.TryGetValue(columnIndex, v) Then Return v
            Return Nothing
        End Function

        Public Sub SetValue(column As DevExpress.XtraTreeList.Columns.TreeListColumn, value As Object)
            SetValue(Spalte(column), value)
        End Sub

        Public Sub SetValue(columnIndex As Integer, value As Object)
            If columnIndex < 0 Then Return
            _Werte(columnIndex) = value
            ' The first column is what the tree shows.
            If columnIndex = 0 Then Text = Convert.ToString(value)
        End Sub

        Private Function Spalte(column As DevExpress.XtraTreeList.Columns.TreeListColumn) As Integer
            If column Is Nothing Then Return -1
            If column.TreeList IsNot Nothing Then Return column.AbsoluteIndex
            Dim tl = TreeList
            If tl IsNot Nothing Then Return tl.Columns.IndexOf(column)
            Return -1
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraTreeList

    ''' <summary>Tree with columns; hands the nodes, images and scrolling on to TreeView.</summary>
    Partial Public Class TreeList
        Inherits TreeView

        Public Sub New()
            Columns = New DevExpress.XtraTreeList.Columns.TreeListColumnCollection(Me)
            HideSelection = False
        End Sub

        Public ReadOnly Property Columns As DevExpress.XtraTreeList.Columns.TreeListColumnCollection

        Private _SelectImageList As Object
        Public Property SelectImageList As Object
            Get
                Return _SelectImageList
            End Get
            Set(value As Object)
                _SelectImageList = value
                ' Only an ImageList is used here, and it becomes the TreeView's ImageList for all
                ' node images. Any other image collection is kept but shows nothing, while
                ' DevExpress also accepts its own image collections.
                Dim il = TryCast(value, ImageList)
                If il IsNot Nothing Then ImageList = il
            End Set
        End Property

        Public Property FocusedNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Get
                Return TryCast(SelectedNode, DevExpress.XtraTreeList.Nodes.TreeListNode)
            End Get
            Set(value As DevExpress.XtraTreeList.Nodes.TreeListNode)
                SelectedNode = value
            End Set
        End Property

        ''' <summary>Adds a node with the given column values (an array, or one value for the first column) under the parent (Nothing = top level).</summary>
        Public Function AppendNode(nodeData As Object, parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim n As New DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim werte = TryCast(nodeData, Object())
            If werte Is Nothing AndAlso nodeData IsNot Nothing Then werte = New Object() {nodeData}
            If werte IsNot Nothing Then
                For i = 0 To werte.Length - 1
                    n.SetValue(i, werte(i))
                Next
            End If
            If parentNode Is Nothing Then
                Nodes.Add(n)
            Else
                parentNode.Nodes.Add(n)
            End If
            Return n
        End Function

        Public Sub DeleteNode(node As DevExpress.XtraTreeList.Nodes.TreeListNode)
            If node Is Nothing Then Return
            node.Remove()
        End Sub

        Public Sub ClearNodes()
            Nodes.Clear()
        End Sub

        ''' <summary>The nodes as they are listed on screen (children of collapsed nodes left out).</summary>
        Private Function SichtbareKnoten() As List(Of TreeNode)
            Dim l As New List(Of TreeNode)
            Dim n = If(Nodes.Count > 0, Nodes(0), Nothing)
            While n IsNot Nothing
                l.Add(n)
                n = n.NextVisibleNode
            End While
            Return l
        End Function

        ''' <summary>Index of the first node shown at the top (in the list of visible nodes).</summary>
        Public Property TopVisibleNodeIndex As Integer
            Get
                If TopNode Is Nothing Then Return 0
                Return Math.Max(0, SichtbareKnoten().IndexOf(TopNode))
            End Get
            Set(value As Integer)
                Dim l = SichtbareKnoten()
                If l.Count = 0 Then Return
                TopNode = l(Math.Max(0, Math.Min(value, l.Count - 1)))
            End Set
        End Property
    End Class

End Namespace
