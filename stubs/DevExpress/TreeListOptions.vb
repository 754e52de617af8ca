' Stand-in for DevExpress (TreeList options and focus event, RoundedSkinPanel, text and layout options), written from this repository's callers.
Namespace DevExpress.Utils

    Public Enum HKeyPrefix
        [Default]
        None
        Show
        Hide
    End Enum

    Partial Public Class TextOptions
        Public Property HotkeyPrefix As HKeyPrefix = HKeyPrefix.Default
    End Class

    Partial Public Class AppearanceObject
        ''' <summary>The fore colour to paint with: the set one, else the system text colour.</summary>
        Public Function GetForeColor() As Color
            Return If(ForeColor.IsEmpty, SystemColors.ControlText, ForeColor)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum RoundedPanelIntegrationMode
        [Default]
        None
        Integrated
        IntegratePanel
    End Enum

    Partial Public Class OptionsViewLayout
        Public Property RoundedPanelIntegrationMode As RoundedPanelIntegrationMode = RoundedPanelIntegrationMode.Default
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>A panel with rounded skin corners; here a plain PanelControl.</summary>
    Public Class RoundedSkinPanel
        Inherits PanelControl
        Public Property AllowResize As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    End Class

End Namespace

Namespace DevExpress.XtraTreeList

    Partial Public Class TreeListOptionsBehavior
        Private ReadOnly _Tree As TreeList
        Friend Sub New(Tree As TreeList)
            _Tree = Tree
        End Sub
        ''' <summary>Node texts can be edited in place.</summary>
        Public Property Editable As Boolean
            Get
                ' Here this turns on the TreeView's label editing, which edits only the node text
                ' taken from the first column. DevExpress Editable lets in-place editors change
                ' cells of every column.
                Return _Tree.LabelEdit
            End Get
            Set(value As Boolean)
                _Tree.LabelEdit = value
            End Set
        End Property
    End Class

    Public Class TreeListOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        ''' <summary>
        ''' Stored only. The TreeView keeps a single selected node, while DevExpress with
        ''' MultiSelect lets several nodes be selected.
        ''' </summary>
        Public Property MultiSelect As Boolean
    End Class

    Partial Public Class TreeListOptionsView
        Private ReadOnly _Tree As TreeList
        Friend Sub New(Tree As TreeList)
            _Tree = Tree
        End Sub
        Public Property AutoWidth As Boolean = True
        Public Property ShowColumns As Boolean = True
        Public Property ShowIndentAsRowStyle As Boolean
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVertLines As Boolean = True
        ''' <summary>Lines between the rows: the tree lines of the TreeView.</summary>
        Public Property ShowHorzLines As Boolean
            Get
                ' DevExpress draws separate grid lines between rows. In this stub the setting
                ' turns the parent-to-child connector lines on and off instead.
                Return _Tree.ShowLines
            End Get
            Set(value As Boolean)
                _Tree.ShowLines = value
            End Set
        End Property
    End Class

    Public Class FocusedNodeChangedEventArgs
        Inherits EventArgs
        Public Sub New(OldNode As DevExpress.XtraTreeList.Nodes.TreeListNode, Node As DevExpress.XtraTreeList.Nodes.TreeListNode)
            Me.OldNode = OldNode
            Me.Node = Node
        End Sub
        Public ReadOnly Property OldNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Public ReadOnly Property Node As DevExpress.XtraTreeList.Nodes.TreeListNode
    End Class

    Public Delegate Sub FocusedNodeChangedEventHandler(sender As Object, e As FocusedNodeChangedEventArgs)

    Partial Public Class TreeList
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private _OptionsBehavior As TreeListOptionsBehavior
        Private _OptionsView As TreeListOptionsView
        Private _LetzterFokus As DevExpress.XtraTreeList.Nodes.TreeListNode

        Public Event FocusedNodeChanged As FocusedNodeChangedEventHandler

        Public ReadOnly Property OptionsBehavior As TreeListOptionsBehavior
            Get
                If _OptionsBehavior Is Nothing Then _OptionsBehavior = New TreeListOptionsBehavior(Me)
                Return _OptionsBehavior
            End Get
        End Property

        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection

        Public ReadOnly Property OptionsView As TreeListOptionsView
            Get
                If _OptionsView Is Nothing Then _OptionsView = New TreeListOptionsView(Me)
                Return _OptionsView
            End Get
        End Property

        Public Sub BeginUnboundLoad()
            BeginUpdate()
        End Sub

        Public Sub EndUnboundLoad()
            EndUpdate()
        End Sub

        Public Sub MakeNodeVisible(node As DevExpress.XtraTreeList.Nodes.TreeListNode)
            If node IsNot Nothing Then node.EnsureVisible()
        End Sub

        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            Dim Alt = _LetzterFokus
            _LetzterFokus = FocusedNode
            If Alt IsNot _LetzterFokus Then RaiseEvent FocusedNodeChanged(Me, New FocusedNodeChangedEventArgs(Alt, _LetzterFokus))
        End Sub
    End Class

End Namespace
