' Stand-in for DevExpress (BreadCrumbEdit, Tracer, picture edit options), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace DevExpress.XtraEditors

    Public Delegate Sub BreadCrumbNodeClickEventHandler(sender As Object, e As BreadCrumbNodeClickEventArgs)

    Public Class BreadCrumbNodeClickEventArgs
        Inherits EventArgs
        Public Sub New(node As BreadCrumbNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As BreadCrumbNode
    End Class

    ''' <summary>One entry of a breadcrumb path; its child entries follow it in the path.</summary>
    Partial Public Class BreadCrumbNode
        Public Sub New()
            ChildNodes = New BreadCrumbNodeCollection(Me)
        End Sub
        Public Sub New(caption As String)
            Me.New()
            Me.Caption = caption
        End Sub
        Public Property Caption As String = ""
        Public Property Tag As Object
        Public ReadOnly Property ChildNodes As BreadCrumbNodeCollection
        Public Property ParentNode As BreadCrumbNode
        Friend IsRoot As Boolean
    End Class

    Partial Public Class BreadCrumbNodeCollection
        Inherits System.Collections.ObjectModel.Collection(Of BreadCrumbNode)
        Private ReadOnly _Owner As BreadCrumbNode
        Friend Event Changed As EventHandler
        Friend Sub New(owner As BreadCrumbNode)
            _Owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BreadCrumbNode)
            MyBase.InsertItem(index, item)
            item.ParentNode = _Owner
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).ParentNode = Nothing
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            For Each n In Me
                n.ParentNode = Nothing
            Next
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' Shows the chain from the root to the selected node as a row of links; a click on a link
    ''' raises Properties.NodeClick (and selects that node unless the editor is read-only).
    ''' </summary>
    Partial Public Class BreadCrumbEdit
        Inherits FlowLayoutPanel

        Private _SelectedNode As BreadCrumbNode

        Public Sub New()
            Properties = New Repository.RepositoryItemBreadCrumbEdit
            Properties.OwnerControl = Me
            AddHandler Properties.Nodes.Changed, Sub() Neuaufbau()
            WrapContents = False
            AutoScroll = False
            Height = Properties.Appearance.GetFont().Height + 10
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemBreadCrumbEdit

        Public Property SelectedNode As BreadCrumbNode
            Get
                Return _SelectedNode
            End Get
            Set(value As BreadCrumbNode)
                Dim alt = Path
                _SelectedNode = value
                Neuaufbau()
                If Path <> alt Then RaiseEvent PathChanged(Me, New BreadCrumbPathChangedEventArgs(alt, Path))
            End Set
        End Property

        ''' <summary>The path of the selected node: captions joined by the separator. Setting it selects the node chain whose values (or captions) match; an unknown path is validated and, if refused, raises PathRejected.</summary>
        Public Property Path As String
            Get
                Return String.Join(Properties.PathSeparator, Kette().Select(Function(n) n.Caption))
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    SelectedNode = Nothing
                    Return
                End If
                Dim n = Properties.FindNode(value)
                If n IsNot Nothing Then
                    SelectedNode = n
                ElseIf Not Properties.RaiseValidatePath(Me, value) Then
                    Properties.RaisePathRejected(Me, value)
                End If
            End Set
        End Property

        Private Function Kette() As List(Of BreadCrumbNode)
            Dim l As New List(Of BreadCrumbNode)
            Dim n = _SelectedNode
            While n IsNot Nothing AndAlso Not n.IsRoot
                l.Insert(0, n)
                n = n.ParentNode
            End While
            Return l
        End Function

        Friend Sub Neuaufbau()
            ' A selected node that left the tree no longer shows.
            Dim k = Kette()
            If k.Count > 0 AndAlso (k(0).ParentNode Is Nothing OrElse Not k(0).ParentNode.IsRoot OrElse Not Properties.Nodes.Contains(k(0))) Then
                _SelectedNode = Nothing
                k.Clear()
            End If
            SuspendLayout()
            Controls.Clear()
            Dim f = Properties.Appearance.GetFont()
            For i = 0 To k.Count - 1
                If i > 0 Then Controls.Add(New Label With {.Text = ">", .AutoSize = True, .Font = f, .Margin = New Padding(0, 3, 0, 0)})
                Dim node = k(i)
                Dim lnk As New LinkLabel With {.Text = node.Caption, .AutoSize = True, .Font = f, .Tag = node, .Margin = New Padding(2, 3, 2, 0)}
                AddHandler lnk.LinkClicked, Sub() Klick(node)
                Controls.Add(lnk)
                If Properties.AllowNodeDropDown Then
                    Dim pfeil As New LinkLabel With {.Text = "▾", .AutoSize = True, .Font = f, .Margin = New Padding(0, 3, 2, 0)}
                    AddHandler pfeil.LinkClicked, Sub() ZeigeKinder(node, pfeil)
                    Controls.Add(pfeil)
                End If
            Next
            Height = f.Height + 10
            ResumeLayout()
        End Sub

        ''' <summary>A click on the entry of a node.</summary>
        Public Sub PerformNodeClick(node As BreadCrumbNode)
            Klick(node)
        End Sub

        Private Sub Klick(node As BreadCrumbNode)
            Properties.RaiseNodeClick(Me, New BreadCrumbNodeClickEventArgs(node))
            If Not Properties.ReadOnly Then SelectedNode = node
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemBreadCrumbEdit
        Inherits RepositoryItem

        Private ReadOnly _Root As New BreadCrumbNode With {.IsRoot = True}
        Public ReadOnly Property Nodes As BreadCrumbNodeCollection
            Get
                Return _Root.ChildNodes
            End Get
        End Property
        Public Property AllowNodeDropDown As Boolean = True
        Public Property PathSeparator As String = "\"
        Public Event NodeClick As BreadCrumbNodeClickEventHandler
        Friend Sub RaiseNodeClick(sender As Object, e As BreadCrumbNodeClickEventArgs)
            RaiseEvent NodeClick(sender, e)
        End Sub
    End Class

    Partial Public Class RepositoryItemPictureEdit
        Public ReadOnly Property InitialImageOptions As New DevExpress.XtraEditors.Controls.PictureEditImageOptions
        Public Property ShowCameraMenuItem As DevExpress.XtraEditors.Controls.CameraMenuItemVisibility = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum CameraMenuItemVisibility
        Auto
        Always
        Never
    End Enum

    ''' <summary>The picture shown while the real one is loading.</summary>
    Partial Public Class PictureEditImageOptions
        Public Property Image As Image
    End Class

End Namespace

Namespace DevExpress.XtraPrinting

    ''' <summary>Named trace sources of the library; the same name gives the same source.</summary>
    Public NotInheritable Class Tracer
        Private Shared ReadOnly _Quellen As New Dictionary(Of String, TraceSource)(StringComparer.Ordinal)
        Public Shared Function GetSource(name As String, defaultLevel As SourceLevels) As TraceSource
            SyncLock _Quellen
                Dim q As TraceSource = Nothing
                If Not _Quellen.TryGetValue(name, q) Then
                    q = New TraceSource(name, defaultLevel)
                    _Quellen(name) = q
                End If
                Return q
            End SyncLock
        End Function
    End Class

End Namespace

Namespace DevExpress.Utils.Diagnostics

    Public Enum PaintApiDiagnosticsLevel
        None = 0
        Trace = 1
        [Throw] = 2
    End Enum

End Namespace

Namespace DevExpress.XtraEditors

    Partial Public Class BaseEdit
        ''' <summary>Selects a range of the editor's text (hands on to the inner text box or combo box).</summary>
        Public Overloads Sub [Select](start As Integer, length As Integer)
            If TypeOf Inner Is TextBoxBase Then CType(Inner, TextBoxBase).Select(start, length)
            If TypeOf Inner Is ComboBox Then CType(Inner, ComboBox).Select(start, length)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>One side of a SplitContainerControl: hands everything on to the WinForms splitter panel.</summary>
    Public Class SplitGroupPanel
        Implements ISupportInitialize
        Private ReadOnly _Panel As SplitterPanel
        Public Sub New(panel As SplitterPanel)
            _Panel = panel
        End Sub
        Public ReadOnly Property Controls As Control.ControlCollection
            Get
                Return _Panel.Controls
            End Get
        End Property
        Public Property Text As String
            Get
                Return _Panel.Text
            End Get
            Set(value As String)
                _Panel.Text = value
            End Set
        End Property
        Public Property Padding As Padding
            Get
                Return _Panel.Padding
            End Get
            Set(value As Padding)
                _Panel.Padding = value
            End Set
        End Property
        ''' <summary>
        ''' MinSize is only stored and never passed to the splitter panel, so the splitter can
        ''' shrink this side below it, unlike DevExpress, where a panel's MinSize stops the
        ''' splitter.
        ''' </summary>
        Public Property MinSize As Integer
        Public ReadOnly Property Width As Integer
            Get
                Return _Panel.Width
            End Get
        End Property
        Public ReadOnly Property Height As Integer
            Get
                Return _Panel.Height
            End Get
        End Property
        Public Sub SuspendLayout()
            _Panel.SuspendLayout()
        End Sub
        Public Sub ResumeLayout()
            _Panel.ResumeLayout()
        End Sub
        Public Sub ResumeLayout(performLayout As Boolean)
            _Panel.ResumeLayout(performLayout)
        End Sub
        Public Sub PerformLayout()
            _Panel.PerformLayout()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Shared Widening Operator CType(p As SplitGroupPanel) As SplitterPanel
            Return p._Panel
        End Operator
    End Class

    Public Enum SplitFixedPanel
        None
        Panel1
        Panel2
    End Enum

    Public Enum SplitCollapsePanel
        None
        Panel1
        Panel2
    End Enum

    Public Enum SplitPanelVisibility
        Both
        Panel1
        Panel2
    End Enum

    ''' <summary>
    ''' Two panels with a splitter between them (hands on to SplitContainer). Horizontal = panels
    ''' side by side; Collapsed hides the panel named by CollapsePanel.
    ''' </summary>
    Partial Public Class SplitContainerControl
        Inherits SplitContainer

        Private _ViewInfo As SplitContainerViewInfo
        Private _CollapsePanel As SplitCollapsePanel = SplitCollapsePanel.None
        Private _PanelVisibility As SplitPanelVisibility = SplitPanelVisibility.Both
        Private _Collapsed As Boolean
        Friend ReadOnly StandardSplitterWidth As Integer

        Public Sub New()
            StandardSplitterWidth = SplitterWidth
        End Sub

        Private _Panel1, _Panel2 As SplitGroupPanel
        Public Shadows ReadOnly Property Panel1 As SplitGroupPanel
            Get
                If _Panel1 Is Nothing Then _Panel1 = New SplitGroupPanel(MyBase.Panel1)
                Return _Panel1
            End Get
        End Property
        Public Shadows ReadOnly Property Panel2 As SplitGroupPanel
            Get
                If _Panel2 Is Nothing Then _Panel2 = New SplitGroupPanel(MyBase.Panel2)
                Return _Panel2
            End Get
        End Property

        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public Event SplitterPositionChanged As EventHandler
        Public Shadows Property FixedPanel As SplitFixedPanel
            Get
                Return CType(CInt(MyBase.FixedPanel), SplitFixedPanel)
            End Get
            Set(value As SplitFixedPanel)
                MyBase.FixedPanel = CType(CInt(value), FixedPanel)
            End Set
        End Property
        ''' <summary>
        ''' Only stored: no glyph is drawn on the splitter whatever the value, unlike DevExpress,
        ''' which can draw a grip glyph on it.
        ''' </summary>
        Public Overridable Property ShowSplitGlyph As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default

        Public Shadows ReadOnly Property DeviceDpi As Integer
            Get
                Return BildschirmDpi()
            End Get
        End Property

        Public Overridable Shadows Property IsSplitterFixed As Boolean
            Get
                Return MyBase.IsSplitterFixed
            End Get
            Set(value As Boolean)
                MyBase.IsSplitterFixed = value
            End Set
        End Property

        Public Property Horizontal As Boolean
            Get
                Return Orientation = Orientation.Vertical
            End Get
            Set(value As Boolean)
                Orientation = If(value, Orientation.Vertical, Orientation.Horizontal)
            End Set
        End Property

        ''' <summary>
        ''' This is always the distance from Panel1's edge, whatever FixedPanel is, unlike
        ''' DevExpress, where the position is measured from the fixed panel, so with FixedPanel
        ''' Panel2 it gives Panel2's size.
        ''' </summary>
        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(value As Integer)
                SplitterDistance = value
            End Set
        End Property

        Public Property CollapsePanel As SplitCollapsePanel
            Get
                Return _CollapsePanel
            End Get
            Set(value As SplitCollapsePanel)
                _CollapsePanel = value
                PanelsAnwenden()
            End Set
        End Property

        Public Property PanelVisibility As SplitPanelVisibility
            Get
                Return _PanelVisibility
            End Get
            Set(value As SplitPanelVisibility)
                _PanelVisibility = value
                PanelsAnwenden()
            End Set
        End Property

        Public Property Collapsed As Boolean
            Get
                Return _Collapsed
            End Get
            Set(value As Boolean)
                _Collapsed = value
                PanelsAnwenden()
            End Set
        End Property

        Public ReadOnly Property IsPanelCollapsed As Boolean
            Get
                Return Panel1Collapsed OrElse Panel2Collapsed
            End Get
        End Property

        Public ReadOnly Property SplitterBounds As Rectangle
            Get
                Return SplitterRectangle
            End Get
        End Property

        Private Sub PanelsAnwenden()
            Dim p1Weg = _PanelVisibility = SplitPanelVisibility.Panel2 OrElse (_Collapsed AndAlso _CollapsePanel = SplitCollapsePanel.Panel1)
            Dim p2Weg = _PanelVisibility = SplitPanelVisibility.Panel1 OrElse (_Collapsed AndAlso _CollapsePanel = SplitCollapsePanel.Panel2)
            ' SplitContainer cannot hide both panels.
            If p1Weg AndAlso p2Weg Then p1Weg = False
            Panel1Collapsed = p1Weg
            Panel2Collapsed = p2Weg
        End Sub

        Protected Overridable Function CreateContainerInfo() As SplitContainerViewInfo
            Return New SplitContainerViewInfo(Me)
        End Function

        Protected ReadOnly Property ViewInfo As SplitContainerViewInfo
            Get
                If _ViewInfo Is Nothing Then _ViewInfo = CreateContainerInfo()
                Return _ViewInfo
            End Get
        End Property

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            ' The view info decides how wide the splitter is.
            Dim w = ViewInfo.SplitterSize
            If w > 0 AndAlso w <> SplitterWidth Then SplitterWidth = w
            MyBase.OnLayout(e)
        End Sub

        Private Sub Verschoben(sender As Object, e As SplitterEventArgs) Handles Me.SplitterMoved
            OnSplitterPositionChanged()
        End Sub

        Protected Overridable Sub OnSplitterPositionChanged()
            RaiseEvent SplitterPositionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>Measures of a split container; GetSplitterSize gives the splitter width.</summary>
    Partial Public Class SplitContainerViewInfo
        Public Sub New(container As SplitContainerControl)
            Me.Container = container
        End Sub
        Public ReadOnly Property Container As SplitContainerControl
        Public ReadOnly Property SplitterSize As Integer
            Get
                Return GetSplitterSize()
            End Get
        End Property
        Protected Overridable Function GetSplitterSize() As Integer
            Return Container.StandardSplitterWidth
        End Function
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    Public NotInheritable Class LookAndFeelHelper
        ''' <summary>The colour the look and feel gives a system colour (no skins here: the system colour itself).</summary>
        Public Shared Function GetSystemColor(lookAndFeel As UserLookAndFeel, color As Color) As Color
            Return color
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraLayout

    Partial Public Class ColumnDefinitions
        Inherits List(Of ColumnDefinition)
    End Class

    Partial Public Class RowDefinitions
        Inherits List(Of RowDefinition)
    End Class

    Partial Public Class OptionsTableLayoutGroup
        Public Property ShrinkEmptyAutoSizeDefinition As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    End Class

    ''' <summary>Cell of an item in a group with table layout.</summary>
    Partial Public Class OptionsTableLayoutItem
        Public Property RowIndex As Integer
        Public Property ColumnIndex As Integer
        Public Property RowSpan As Integer = 1
        Public Property ColumnSpan As Integer = 1
    End Class

    Partial Public Class BaseLayoutItem
        Public ReadOnly Property OptionsTableLayoutItem As New OptionsTableLayoutItem
    End Class

    Partial Public Class OptionsItemText
        Public Property TextAlignMode As TextAlignModeGroup = TextAlignModeGroup.UseParentOptions
        Public Property TextToControlDistance As Integer = 5
    End Class

    Partial Public Class LayoutControlGroup
        Public ReadOnly Property OptionsItemText As New OptionsItemText
    End Class

End Namespace
