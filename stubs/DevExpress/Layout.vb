' Stand-in for DevExpress WinForms (XtraLayout), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace DevExpress.XtraLayout.Utils

    Public Enum LayoutVisibility
        Always
        Never
        OnlyInCustomization
        OnlyInRuntime
    End Enum

    Public Enum LayoutMode
        Regular
        Flow
        Table
    End Enum

    Public Enum InsertType
        Left
        Top
        Right
        Bottom
    End Enum

    ''' <summary>Inner spacing of a layout item.</summary>
    Public Structure Padding
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer

        Public Sub New(all As Integer)
            Left = all : Right = all : Top = all : Bottom = all
        End Sub

        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
        End Sub

        Public ReadOnly Property Width As Integer
            Get
                Return Left + Right
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Top + Bottom
            End Get
        End Property
    End Structure

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default]
        SupportHorzAlignment
        Custom
    End Enum

    Public Enum TextAlignModeGroup
        UseParentOptions
        AlignLocal
        AlignWithChildren
        AutoSize
        CustomSize
    End Enum

    Public Enum TextAlignModeItem
        UseParentOptions
        AutoSize
        CustomSize
    End Enum


    ''' <summary>
    ''' An item of a layout: it has a place (Location/Size inside its group), a caption and a
    ''' visibility; the LayoutControl places the items' controls there.
    ''' </summary>
    Partial Public Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        Public Property CustomizationFormText As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType = SizeConstraintsType.Default
        Public Property Padding As DevExpress.XtraLayout.Utils.Padding = New DevExpress.XtraLayout.Utils.Padding(2)
        Public Property Spacing As DevExpress.XtraLayout.Utils.Padding
        Public Property TextLocation As DevExpress.Utils.Locations = DevExpress.Utils.Locations.Default
        Public Property TextSize As Size
        Public Property TextToControlDistance As Integer = 5
        Public Property Tag As Object
        Public ReadOnly Property AppearanceItemCaption As New DevExpress.Utils.AppearanceObject
        Public Property Parent As LayoutControlGroup
        Public Property Owner As LayoutControl

        Private _Text As String = ""
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = If(value, "")
                Changed()
            End Set
        End Property

        Private _TextVisible As Boolean = True
        Public Property TextVisible As Boolean
            Get
                Return _TextVisible
            End Get
            Set(value As Boolean)
                _TextVisible = value
                Changed()
            End Set
        End Property

        Private _Visibility As DevExpress.XtraLayout.Utils.LayoutVisibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Public Property Visibility As DevExpress.XtraLayout.Utils.LayoutVisibility
            Get
                Return _Visibility
            End Get
            Set(value As DevExpress.XtraLayout.Utils.LayoutVisibility)
                _Visibility = value
                Changed()
            End Set
        End Property

        ''' <summary>Shown at run time (Always and OnlyInRuntime).</summary>
        Public ReadOnly Property Visible As Boolean
            Get
                Return (_Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always OrElse _Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInRuntime) AndAlso
                       (Parent Is Nothing OrElse Parent.Visible)
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return Size.Width
            End Get
            Set(value As Integer)
                Size = New Size(value, Size.Height)
                Changed()
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return Size.Height
            End Get
            Set(value As Integer)
                Size = New Size(Size.Width, value)
                Changed()
            End Set
        End Property

        Public ReadOnly Property Bounds As Rectangle
            Get
                Return New Rectangle(Location, Size)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub

        ''' <summary>Takes the item out of its group (it keeps its place for a later restore); its control is hidden.</summary>
        Public Sub HideToCustomization()
            Dim lc = FindOwner()
            Dim ci = TryCast(Me, LayoutControlItem)
            ' Out of the group first: hiding the control lays the group out, which placed (and showed) it again.
            If Parent IsNot Nothing Then Parent.Items.Remove(Me)
            If ci IsNot Nothing AndAlso ci.Control IsNot Nothing Then ci.Control.Visible = False
            If lc IsNot Nothing Then
                If Not lc.HiddenItems.Contains(Me) Then lc.HiddenItems.Add(Me)
                lc.PerformLayout()
            End If
        End Sub

        ''' <summary>
        ''' This stub only sets Visibility. An item that HideToCustomization took out of its group
        ''' stays out of it and stays in HiddenItems, and Changed finds no LayoutControl for it. In
        ''' DevExpress, this method puts the hidden item back into the layout.
        ''' </summary>
        Public Sub RestoreFromCustomization()
            Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End Sub

        Protected Sub Changed()
            Dim lc = FindOwner()
            If lc IsNot Nothing Then lc.PerformLayout()
        End Sub

        Friend Function FindOwner() As LayoutControl
            Dim it As BaseLayoutItem = Me
            While it IsNot Nothing
                If it.Owner IsNot Nothing Then Return it.Owner
                it = it.Parent
            End While
            Return Nothing
        End Function
    End Class

    ''' <summary>An item that holds one control.</summary>
    Partial Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Public Sub New()
        End Sub

        Private _Control As Control
        Public Property Control As Control
            Get
                Return _Control
            End Get
            Set(value As Control)
                _Control = value
                Changed()
            End Set
        End Property

        Public Property ContentVisible As Boolean = True
    End Class

    ''' <summary>Free space in a layout.</summary>
    Partial Public Class EmptySpaceItem
        Inherits LayoutControlItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    ''' <summary>A splitter between items (kept in place).</summary>
    Partial Public Class SplitterItem
        Inherits BaseLayoutItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    Partial Public Class SimpleSeparator
        Inherits BaseLayoutItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    Partial Public Class ColumnDefinition
        Public Property SizeType As SizeType = SizeType.Percent
        Public Property Width As Double = 100
    End Class

    Partial Public Class RowDefinition
        Public Property SizeType As SizeType = SizeType.Percent
        Public Property Height As Double = 100
    End Class

    ''' <summary>The items of a group.</summary>
    Partial Public Class LayoutGroupItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseLayoutItem)

        Private ReadOnly _Group As LayoutControlGroup

        Friend Sub New(group As LayoutControlGroup)
            _Group = group
        End Sub

        Public Sub AddRange(items As BaseLayoutItem())
            For Each it In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            MyBase.InsertItem(index, item)
            item.Parent = _Group
            Dim lc = _Group.FindOwner()
            If lc IsNot Nothing Then lc.HiddenItems.Remove(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item = Me(index)
            MyBase.RemoveItem(index)
            If item.Parent Is _Group Then item.Parent = Nothing
        End Sub

        Public Function FindByName(name As String) As BaseLayoutItem
            Return Me.FirstOrDefault(Function(i) i.Name = name)
        End Function
    End Class

    Partial Public Class OptionsTableLayoutGroup
        Public ReadOnly Property ColumnDefinitions As New ColumnDefinitions
        Public ReadOnly Property RowDefinitions As New RowDefinitions
    End Class

    ''' <summary>A group of items, with an optional caption and border.</summary>
    Partial Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Public Sub New()
            Items = New LayoutGroupItemCollection(Me)
        End Sub

        Public ReadOnly Property Items As LayoutGroupItemCollection
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        ''' <summary>
        ''' Nothing here reads GroupStyle: PaintGroup draws every captioned group with the same thin
        ''' border and bold caption. DevExpress draws the Light, Title and Card styles differently.
        ''' </summary>
        Public Property GroupStyle As DevExpress.Utils.GroupStyle = DevExpress.Utils.GroupStyle.Inherited
        Public Property TextAlignMode As TextAlignModeGroup = TextAlignModeGroup.UseParentOptions
        ''' <summary>
        ''' LayoutMode and OptionsTableLayoutGroup are only stored. Arrange places items by their
        ''' Location, or side by side for a one-row group, whatever these say. DevExpress arranges
        ''' Flow and Table groups by their own rules.
        ''' </summary>
        Public Property LayoutMode As DevExpress.XtraLayout.Utils.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Regular
        Public ReadOnly Property OptionsTableLayoutGroup As New OptionsTableLayoutGroup
        Public ReadOnly Property CaptionImageOptions As New LayoutGroupCaptionImageOptions
        Public ReadOnly Property AppearanceGroup As New DevExpress.Utils.AppearanceObject
        Public Property ExpandButtonVisible As Boolean
        ''' <summary>
        ''' Expanded and ExpandButtonVisible are only stored. No expand button is drawn, and a group
        ''' with Expanded set to False is still placed and painted in full. In DevExpress, a
        ''' collapsed group shows only its caption.
        ''' </summary>
        Public Property Expanded As Boolean = True

        Public Function AddItem(text As String, control As Control) As LayoutControlItem
            Dim below As Integer = If(Items.Count = 0, 0, Items.Max(Function(i) i.Location.Y + i.Size.Height))
            Dim it As New LayoutControlItem With {.Text = text, .Control = control, .Location = New Point(0, below), .Size = New Size(Math.Max(Size.Width, control.Width), control.Height + 4)}
            Items.Add(it)
            Dim lc = FindOwner()
            If lc IsNot Nothing AndAlso Not lc.Controls.Contains(control) Then lc.Controls.Add(control)
            Changed()
            Return it
        End Function

        Public Function AddItem() As LayoutControlItem
            Dim it As New LayoutControlItem
            Items.Add(it)
            Return it
        End Function

        ''' <summary>True when the group draws a caption line.</summary>
        Friend ReadOnly Property ShowsCaption As Boolean
            Get
                Return GroupBordersVisible AndAlso TextVisible
            End Get
        End Property

        ''' <summary>All items of this group and its sub-groups.</summary>
        Friend Iterator Function AllItems() As IEnumerable(Of BaseLayoutItem)
            For Each it In Items
                Yield it
                Dim g = TryCast(it, LayoutControlGroup)
                If g IsNot Nothing Then
                    For Each c In g.AllItems()
                        Yield c
                    Next
                End If
            Next
        End Function
    End Class

    Partial Public Class TabbedControlGroup
        Inherits LayoutControlGroup
        ''' <summary>
        ''' Tab pages are kept only in this list. Arrange, PaintGroup and AllItems walk Items, so
        ''' this stub neither places nor shows the pages' controls. DevExpress shows the selected
        ''' page under a row of tabs.
        ''' </summary>
        Public ReadOnly Property TabPages As New List(Of LayoutControlGroup)
        Public Property SelectedTabPage As LayoutControlGroup
    End Class

    Partial Public Class OptionsViewLayout
        Public Property GroupStyle As DevExpress.Utils.GroupStyle = DevExpress.Utils.GroupStyle.Inherited
        Public Property UseDefaultDragAndDropRendering As Boolean
        Public Property AlwaysScrollActiveControlIntoView As Boolean = True
        Public Property DrawItemBorders As Boolean
        Public Property UseParentAutoScaleFactor As Boolean
    End Class

    Partial Public Class OptionsCustomizationFormLayout
        Public Property ShowPropertyGrid As Boolean
        Public Property ShowLoadButton As Boolean
        Public Property ShowSaveButton As Boolean
    End Class

    ''' <summary>
    ''' A container that places each item's control at the item's place inside the root group.
    ''' Items touching the root's right or bottom edge grow with the control; the captions of
    ''' items and groups are drawn by the control.
    ''' </summary>
    Partial Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property OptionsView As New OptionsViewLayout
        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationFormLayout
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Property AllowCustomization As Boolean = True
        Public ReadOnly Property HiddenItems As New List(Of BaseLayoutItem)

        Private _Root As LayoutControlGroup
        Private _Initializing As Boolean
        Private _Arranging As Boolean
        Private _Arranged As Size

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            Root = New LayoutControlGroup With {.Name = "Root", .GroupBordersVisible = False, .TextVisible = False}
        End Sub

        Public Property Root As LayoutControlGroup
            Get
                Return _Root
            End Get
            Set(value As LayoutControlGroup)
                If _Root IsNot Nothing Then _Root.Owner = Nothing
                _Root = value
                If _Root IsNot Nothing Then _Root.Owner = Me
                PerformLayout()
            End Set
        End Property

        Public ReadOnly Property Items As IEnumerable(Of BaseLayoutItem)
            Get
                If _Root Is Nothing Then Return New BaseLayoutItem() {}
                Return _Root.AllItems().ToList()
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _Initializing = False
            PerformLayout()
        End Sub

        Public Sub BeginUpdate()
            _UpdateLockCount += 1
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            If _UpdateLockCount > 0 Then _UpdateLockCount -= 1
            ResumeLayout(True)
        End Sub

        Public Function GetItemByControl(control As Control) As LayoutControlItem
            Return Items.OfType(Of LayoutControlItem).FirstOrDefault(Function(i) i.Control Is control)
        End Function

        ''' <summary>
        ''' This stub only lays the items out again at their current sizes. The DevExpress method
        ''' resizes the items to fit their contents.
        ''' </summary>
        Public Sub BestFit()
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If _Initializing OrElse _Arranging OrElse _Root Is Nothing Then Return
            ' A control that sets its own bounds (e.g. 009 DevEx Anzahl its height) is not placed again while the layout keeps
            ' its size, as in the real layout: placing it back had both resize each other without end under Application.DoEvents.
            If e.AffectedProperty = "Bounds" AndAlso ClientSize = _Arranged Then Return
            _Arranging = True
            Try
                _Arranged = ClientSize
                Arrange(_Root, New Rectangle(Point.Empty, ClientSize))
            Finally
                _Arranging = False
            End Try
            Invalidate()
            OnLayoutUpdate()
        End Sub

        ''' <summary>Where the group's items start inside the group, and how much the caption takes.</summary>
        Private Function ContentOffset(group As LayoutControlGroup) As Point
            Dim ext = Extent(group)
            Dim dx = If(group.Size.Width > ext.Width, (group.Size.Width - ext.Width) \ 2, 0)
            Dim dy = If(group.Size.Height > ext.Height, group.Size.Height - ext.Height - dx, 0)
            If dy < 0 Then dy = 0
            If group.ShowsCaption AndAlso dy < Font.Height + 4 Then dy = Font.Height + 4
            Return New Point(dx, dy)
        End Function

        Private Shared Function Extent(group As LayoutControlGroup) As Size
            If group.Items.Count = 0 Then Return Size.Empty
            Return New Size(group.Items.Max(Function(i) i.Location.X + DesignSize(i).Width), group.Items.Max(Function(i) i.Location.Y + DesignSize(i).Height))
        End Function

        ''' <summary>An item's designed size; a sub-group the designer gave none spans its items, as the real control sizes it
        ''' (it was taken as empty, so its items were centred at half the root's width, e.g. 009 DevEx frmEditKorrekturElement).</summary>
        Private Shared Function DesignSize(it As BaseLayoutItem) As Size
            Dim g = TryCast(it, LayoutControlGroup)
            Return If(g IsNot Nothing AndAlso g.Size.IsEmpty, Extent(g), it.Size)
        End Function

        ''' <summary>Places the group's items inside the given area (group coordinates scaled by the area's growth).</summary>
        Private Sub Arrange(group As LayoutControlGroup, area As Rectangle)
            Dim row = SingleRow(group)
            If row IsNot Nothing AndAlso row.Count > 1 Then
                For Each it In group.Items.Where(Function(i) Not i.Visible)
                    Place(it, Rectangle.Empty)
                Next
                ArrangeRow(group, row, area)
                Return
            End If
            Dim off = ContentOffset(group)
            Dim ext = Extent(group)
            Dim designed = If(group.Size.IsEmpty AndAlso group.Parent Is Nothing, area.Size, DesignSize(group))
            Dim dw = area.Width - designed.Width
            Dim dh = area.Height - designed.Height
            ' Rows that only hidden items fill close up, as in the real layout (e.g. the fields of one kind in 001 frmAssiBeobachtungenEdit);
            ' their height goes to the items at the bottom (e.g. 014 DevEx frmInput without its caption row).
            Dim vis = group.Items.Where(Function(i) i.Visible).ToList()
            Dim covered As New HashSet(Of Integer)(vis.SelectMany(Function(i) Enumerable.Range(i.Location.Y, Math.Max(0, DesignSize(i).Height))))
            Dim Closed = Function(y As Integer) Enumerable.Range(0, Math.Max(0, y)).Count(Function(v) Not covered.Contains(v))
            For Each it In group.Items
                Dim r As New Rectangle(area.X + off.X + it.Location.X, area.Y + off.Y + it.Location.Y - Closed(it.Location.Y), DesignSize(it).Width, DesignSize(it).Height)
                If it.Location.X + r.Width >= ext.Width Then r.Width = Math.Max(1, r.Width + dw)
                Dim fixedHeight = it.SizeConstraintsType = SizeConstraintsType.Custom AndAlso it.MaxSize.Height > 0
                If it.Location.Y + r.Height >= ext.Height AndAlso Not fixedHeight Then r.Height = Math.Max(1, r.Height + dh + Closed(ext.Height))
                Place(it, r)
            Next
        End Sub

        ''' <summary>The visible items of a group that lies in one row (all at the same top), else Nothing.</summary>
        Private Shared Function SingleRow(group As LayoutControlGroup) As List(Of BaseLayoutItem)
            Dim vis = group.Items.Where(Function(i) i.Visible).OrderBy(Function(i) i.Location.X).ToList()
            If vis.Count = 0 OrElse vis.Any(Function(i) i.Location.Y <> vis(0).Location.Y) Then Return Nothing
            Return vis
        End Function

        ''' <summary>Takes the free width of a row: free space, or an item whose custom size sets no upper width.</summary>
        Private Shared Function Stretches(it As BaseLayoutItem) As Boolean
            Return TypeOf it Is EmptySpaceItem OrElse (it.SizeConstraintsType = SizeConstraintsType.Custom AndAlso it.MaxSize.Width = 0)
        End Function

        ''' <summary>An item's width and height as its control (or sub-group) asks for them, within its custom limits.</summary>
        Private Function ItemPreferredSize(it As BaseLayoutItem) As Size
            Dim w = it.Size.Width, h = it.Size.Height
            Dim g = TryCast(it, LayoutControlGroup)
            Dim ci = TryCast(it, LayoutControlItem)
            If g IsNot Nothing Then
                Dim p = GroupPreferredSize(g)
                If Not p.IsEmpty Then w = p.Width : h = p.Height
            ElseIf ci IsNot Nothing AndAlso ci.Control IsNot Nothing Then
                Dim c = ci.Control
                ' Measured from the caption and font, not from PreferredSize: Mono gives a button its current size
                ' there, so a stretched item would never shrink again.
                Dim text = TextRenderer.MeasureText(If(c.Text, ""), c.Font)
                Dim auto = TypeOf c Is DevExpress.XtraEditors.SimpleButton AndAlso CType(c, DevExpress.XtraEditors.SimpleButton).AutoWidthInLayoutControl
                Dim cw = Math.Max(c.MinimumSize.Width, If(auto, text.Width + 16, it.Size.Width - it.Padding.Width))
                Dim ch = Math.Max(c.MinimumSize.Height, If(TypeOf c Is ButtonBase, text.Height + 10, If(TypeOf c Is TextBoxBase OrElse TypeOf c Is ComboBox, c.GetPreferredSize(Size.Empty).Height, c.Font.Height + 8)))
                w = cw + it.Padding.Width
                h = ch + it.Padding.Height
                If it.TextVisible AndAlso it.Text <> "" Then
                    If it.TextLocation = DevExpress.Utils.Locations.Top Then h += Font.Height + 2 Else w += TextRenderer.MeasureText(it.Text, Font).Width + it.TextToControlDistance
                End If
            ElseIf TypeOf it Is EmptySpaceItem Then
                w = 0 : h = 0
            End If
            If it.SizeConstraintsType = SizeConstraintsType.Custom Then
                If it.MinSize.Width > 0 Then w = Math.Max(w, it.MinSize.Width)
                If it.MaxSize.Width > 0 Then w = Math.Min(w, it.MaxSize.Width)
            End If
            Return New Size(w, h)
        End Function

        ''' <summary>A one-row group's size: the items side by side, as high as the highest; Empty for other groups.</summary>
        Private Function GroupPreferredSize(group As LayoutControlGroup) As Size
            Dim row = SingleRow(group)
            If row Is Nothing Then Return Size.Empty
            Dim sizes = row.Select(Function(i) ItemPreferredSize(i)).ToList()
            Dim pad = group.Padding
            Dim cap = If(group.ShowsCaption, Font.Height + 4, 0)
            Return New Size(sizes.Sum(Function(s) s.Width) + pad.Width, sizes.Max(Function(s) s.Height) + pad.Height + cap)
        End Function

        ''' <summary>A layout whose root is one row asks for the size of its items side by side (a dialog footer); others keep the panel's.</summary>
        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Dim p = If(_Root Is Nothing, Size.Empty, GroupPreferredSize(_Root))
            If p.IsEmpty Then Return MyBase.GetPreferredSize(proposedSize)
            Return p
        End Function

        ''' <summary>Places a one-row group's visible items side by side; hidden ones leave no gap, the free width goes to the stretching items (else to the last).</summary>
        Private Sub ArrangeRow(group As LayoutControlGroup, row As List(Of BaseLayoutItem), area As Rectangle)
            Dim pad = group.Padding
            Dim cap = If(group.ShowsCaption, Font.Height + 4, 0)
            Dim inner As New Rectangle(area.X + pad.Left, area.Y + pad.Top + cap, Math.Max(1, area.Width - pad.Width), Math.Max(1, area.Height - pad.Height - cap))
            Dim widths = row.Select(Function(i) ItemPreferredSize(i).Width).ToList()
            Dim free = inner.Width - widths.Sum()
            Dim stretch = row.Where(Function(i) Stretches(i)).ToList()
            If stretch.Count = 0 Then stretch.Add(row(row.Count - 1))
            Dim x = inner.X
            For k As Integer = 0 To row.Count - 1
                Dim w = widths(k)
                If free > 0 AndAlso stretch.Contains(row(k)) Then w += free \ stretch.Count
                Place(row(k), New Rectangle(x, inner.Y, Math.Max(1, w), inner.Height))
                x += w
            Next
        End Sub

        Private Sub Place(it As BaseLayoutItem, r As Rectangle)
            Dim g = TryCast(it, LayoutControlGroup)
            If g IsNot Nothing Then
                For Each c In g.AllItems().OfType(Of LayoutControlItem)()
                    If c.Control IsNot Nothing AndAlso Not c.Visible Then c.Control.Visible = False
                Next
                If g.Visible Then Arrange(g, r)
                Return
            End If
            Dim ci = TryCast(it, LayoutControlItem)
            If ci Is Nothing OrElse ci.Control Is Nothing Then Return
            If Not ci.Visible OrElse Not ci.ContentVisible Then
                ci.Control.Visible = False
                Return
            End If
            Dim inner As New Rectangle(r.X + it.Padding.Left, r.Y + it.Padding.Top, Math.Max(1, r.Width - it.Padding.Width), Math.Max(1, r.Height - it.Padding.Height))
            If it.TextVisible AndAlso it.Text <> "" Then
                Dim tw = If(it.TextSize.Width > 0, it.TextSize.Width, TextRenderer.MeasureText(it.Text, Font).Width) + it.TextToControlDistance
                ' Any TextLocation other than Top, including Bottom, Right and Default, puts the
                ' caption to the left of the control here. DevExpress places a Right or Bottom
                ' caption on that side.
                If it.TextLocation = DevExpress.Utils.Locations.Top Then
                    inner = New Rectangle(inner.X, inner.Y + Font.Height + 2, inner.Width, Math.Max(1, inner.Height - Font.Height - 2))
                Else
                    inner = New Rectangle(inner.X + tw, inner.Y, Math.Max(1, inner.Width - tw), inner.Height)
                End If
            End If
            If ci.Control.Parent IsNot Me Then Controls.Add(ci.Control)
            ci.Control.Bounds = inner
            ci.Control.Visible = True
        End Sub

        ''' <summary>Where the groups' header buttons were drawn last; a click there is the button's click.</summary>
        Private ReadOnly _HeaderButtons As New List(Of Tuple(Of Rectangle, LayoutControlGroup, DevExpress.XtraEditors.ButtonPanel.IBaseButton))

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim hit = _HeaderButtons.FirstOrDefault(Function(h) h.Item1.Contains(e.Location))
            If hit IsNot Nothing AndAlso e.Button = MouseButtons.Left Then hit.Item2.PerformButtonClick(hit.Item3) : Invalidate()
        End Sub

        Private _HeaderTip As ToolTip
        ''' <summary>A header button's tooltip names it while the pointer rests on it (the icons of this build are blank).</summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hit = _HeaderButtons.FirstOrDefault(Function(h) h.Item1.Contains(e.Location))
            Dim tip = If(hit Is Nothing, "", hit.Item3.ToolTip)
            If _HeaderTip Is Nothing Then _HeaderTip = New ToolTip With {.ShowAlways = True}     ' also without a window manager, where no form is the active one
            If _HeaderTip.GetToolTip(Me) <> tip Then _HeaderTip.SetToolTip(Me, tip)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            _HeaderButtons.Clear()
            If _Root Is Nothing Then Return
            PaintGroup(e.Graphics, _Root, New Rectangle(Point.Empty, ClientSize))
        End Sub

        Private Sub PaintGroup(gr As Graphics, group As LayoutControlGroup, area As Rectangle)
            If group.ShowsCaption Then
                TextRenderer.DrawText(gr, group.Text, New Font(Font, FontStyle.Bold), New Point(area.X + 4, area.Y + 2), ForeColor)
                gr.DrawRectangle(SystemPens.ControlDark, area.X, area.Y, Math.Max(1, area.Width - 1), Math.Max(1, area.Height - 1))
                ' Header buttons follow the caption (AfterText) or sit at the caption line's right end.
                Dim Knoepfe = group.CustomHeaderButtons.Where(Function(k) k.Visible).ToList()
                Dim Breite = Function(b As DevExpress.XtraEditors.ButtonPanel.IBaseButton) As Integer
                                 Dim gb = TryCast(b, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
                                 Dim im = If(gb IsNot Nothing AndAlso gb.UseImage, gb.ImageOptions.Image, Nothing)
                                 Return If(gb IsNot Nothing AndAlso gb.Width > 0, gb.Width, If(im IsNot Nothing, Math.Min(im.Width, Font.Height + 2) + 6, TextRenderer.MeasureText(b.Caption, Font).Width + 8))
                             End Function
                Dim x = If(group.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText,
                           area.X + 8 + TextRenderer.MeasureText(group.Text, New Font(Font, FontStyle.Bold)).Width,
                           area.Right - 4 - Knoepfe.Sum(Function(k) Breite(k) + 2))
                For Each b In Knoepfe
                    Dim gb = TryCast(b, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
                    Dim img = If(gb IsNot Nothing AndAlso gb.UseImage, gb.ImageOptions.Image, Nothing)
                    Dim r As New Rectangle(x, area.Y + 1, Breite(b), Font.Height + 2)
                    x = r.Right + 2
                    If b.Checked Then gr.FillRectangle(SystemBrushes.ControlLight, r)
                    If img IsNot Nothing Then
                        Dim h = Math.Min(img.Height, r.Height - 2)
                        gr.DrawImage(img, r.X + (r.Width - h) \ 2, r.Y + 1, h, h)
                    Else
                        TextRenderer.DrawText(gr, b.Caption, Font, r, If(b.Enabled, ForeColor, SystemColors.GrayText))
                    End If
                    gr.DrawRectangle(SystemPens.ControlDark, r)
                    _HeaderButtons.Add(Tuple.Create(r, group, b))
                Next
            End If
            Dim off = ContentOffset(group)
            For Each it In group.Items
                If Not it.Visible Then Continue For
                Dim r As New Rectangle(area.X + off.X + it.Location.X, area.Y + off.Y + it.Location.Y, DesignSize(it).Width, DesignSize(it).Height)
                Dim g = TryCast(it, LayoutControlGroup)
                If g IsNot Nothing Then
                    PaintGroup(gr, g, r)
                ElseIf TypeOf it Is LayoutControlItem AndAlso it.TextVisible AndAlso it.Text <> "" Then
                    Dim c = DirectCast(it, LayoutControlItem).Control
                    Dim y = If(c IsNot Nothing, c.Top + (c.Height - Font.Height) \ 2, r.Y + it.Padding.Top)
                    If it.TextLocation = DevExpress.Utils.Locations.Top Then y = r.Y + it.Padding.Top
                    Dim f = If(it.AppearanceItemCaption.Font, Font)
                    If it.AppearanceItemCaption.FontStyleDelta <> FontStyle.Regular Then f = New Font(f, f.Style Or it.AppearanceItemCaption.FontStyleDelta)
                    TextRenderer.DrawText(gr, it.Text, f, New Point(r.X + it.Padding.Left, y), If(it.AppearanceItemCaption.ForeColor.IsEmpty, ForeColor, it.AppearanceItemCaption.ForeColor))
                End If
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils

    Public Enum GroupStyle
        Inherited
        Standard
        Light
        Title
        Card
        None
    End Enum

    Public Enum GroupElementLocation
        [Default]
        BeforeText
        AfterText
    End Enum

End Namespace
