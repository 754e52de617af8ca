' Stand-in for DevExpress (TreeList check boxes, column options, cell events; GroupBoxButton.Image; MemoEdit.ReadOnly),
' written from the callers of part 001's shape export wizard; not the vendor's code. The tree has no in-place cell editor.
Namespace DevExpress.XtraTreeList

    Public Enum TreeListEditorShowMode
        [Default]
        MouseDown
        MouseUp
        Click
        MouseDownFocused
        DoubleClick
    End Enum

    Public Enum DrawFocusRectStyle
        None
        RowFocus
        CellFocus
        RowFullFocus
    End Enum

    Partial Public Class TreeListOptionsBehavior
        Public Property AllowIndeterminateCheckState As Boolean
        ''' <summary>A check given by the user passes on to all child nodes.</summary>
        Public Property AllowRecursiveNodeChecking As Boolean
        Public Property EditorShowMode As TreeListEditorShowMode
    End Class

    Partial Public Class TreeListOptionsView
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property ShowCheckBoxes As Boolean
            Get
                Return _Tree.CheckBoxes
            End Get
            Set(value As Boolean)
                _Tree.CheckBoxes = value
            End Set
        End Property
    End Class

    Public Class TreeListOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowSort As Boolean = True
    End Class

    Public Class TreeListOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableNodeMenu As Boolean = True
    End Class

    Public Class NodeEventArgs
        Inherits EventArgs
        Public Sub New(Node As DevExpress.XtraTreeList.Nodes.TreeListNode)
            Me.Node = Node
        End Sub
        Public ReadOnly Property Node As DevExpress.XtraTreeList.Nodes.TreeListNode
    End Class

    Public Class CellValueChangedEventArgs
        Inherits NodeEventArgs
        Public Sub New(Node As DevExpress.XtraTreeList.Nodes.TreeListNode, Column As DevExpress.XtraTreeList.Columns.TreeListColumn, Value As Object)
            MyBase.New(Node)
            Me.Column = Column
            Me.Value = Value
        End Sub
        Public ReadOnly Property Column As DevExpress.XtraTreeList.Columns.TreeListColumn
        Public ReadOnly Property Value As Object
    End Class

    Partial Public Class TreeList
        Public ReadOnly Property OptionsCustomization As New TreeListOptionsCustomization
        Public ReadOnly Property OptionsMenu As New TreeListOptionsMenu
        Public Property FocusedColumn As DevExpress.XtraTreeList.Columns.TreeListColumn

        Public Event AfterCheckNode(sender As Object, e As NodeEventArgs)
        ''' <summary>
        ''' ShowingEditor and CellValueChanged are never raised in this stub, because the tree has
        ''' no cell editor. DevExpress raises them when a cell editor opens and when an edited value
        ''' is changed.
        ''' </summary>
        Public Event ShowingEditor As System.ComponentModel.CancelEventHandler
        Public Event CellValueChanged(sender As Object, e As CellValueChangedEventArgs)

        Protected Overrides Sub OnAfterCheck(e As TreeViewEventArgs)
            MyBase.OnAfterCheck(e)
            ' Only the direct children are set. Their own AfterCheck comes with action Unknown and
            ' passes nothing further down, while DevExpress with recursive checking checks every
            ' descendant.
            If e.Action <> TreeViewAction.Unknown AndAlso OptionsBehavior.AllowRecursiveNodeChecking Then
                For Each c As TreeNode In e.Node.Nodes
                    c.Checked = e.Node.Checked
                Next
            End If
            RaiseEvent AfterCheckNode(Me, New NodeEventArgs(TryCast(e.Node, DevExpress.XtraTreeList.Nodes.TreeListNode)))
        End Sub

        ''' <summary>A TreeView box has no third state: Indeterminate shows unchecked.</summary>
        Public Sub SetNodeCheckState(node As DevExpress.XtraTreeList.Nodes.TreeListNode, state As CheckState)
            Dim c = (state = CheckState.Checked)
            If node.Checked <> c Then node.Checked = c
        End Sub

        Public Function GetRowCellDisplayText(node As DevExpress.XtraTreeList.Nodes.TreeListNode, column As DevExpress.XtraTreeList.Columns.TreeListColumn) As String
            Return Convert.ToString(node.GetValue(column))
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Columns

    Public Class TreeListOptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowMove As Boolean = True
    End Class

    Partial Public Class TreeListColumn
        Public ReadOnly Property OptionsColumn As New TreeListOptionsColumn
    End Class

    Partial Public Class TreeListColumnCollection
        Public Overloads Function Add() As TreeListColumn
            Dim c As New TreeListColumn With {.VisibleIndex = Count}
            Add(c)
            Return c
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.ButtonsPanelControl

    Partial Public Class GroupBoxButton
        Public Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Partial Public Class MemoEdit
        Public Property [ReadOnly] As Boolean
            Get
                Return Properties.ReadOnly
            End Get
            Set(value As Boolean)
                Properties.ReadOnly = value
            End Set
        End Property
    End Class

End Namespace
