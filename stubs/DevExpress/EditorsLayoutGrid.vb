' Stand-in for DevExpress WinForms, written from this repository's callers (part 009, DevEx files); not the vendor's code.
Imports System.Windows.Forms
Imports System.Drawing

Namespace DevExpress.XtraGrid.Views.Grid
    Partial Public Class GridView
        ''' <summary>A key pressed in the grid of this view.</summary>
        Public Event KeyDown As KeyEventHandler
        Friend Sub RaiseKeyDown(e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    Partial Public Class GridControl
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            TryCast(MainView, Views.Grid.GridView)?.RaiseKeyDown(e)
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Partial Public Class BaseLayoutItem
        ''' <summary>The caption appearance as painted: the item's own font, else the layout's.</summary>
        Public ReadOnly Property PaintAppearanceItemCaption As DevExpress.Utils.AppearanceObject
            Get
                Dim a As New DevExpress.Utils.AppearanceObject
                a.Font = If(AppearanceItemCaption.Font, If(Owner?.Font, System.Windows.Forms.Control.DefaultFont))
                Return a
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Partial Public Class LayoutControlGroup
        ''' <summary>Adds an item for the control beside baseItem, on the side insertType names.</summary>
        Public Function AddItem(text As String, control As Control, baseItem As BaseLayoutItem, insertType As DevExpress.XtraLayout.Utils.InsertType) As LayoutControlItem
            Dim it = AddItem(text, control)
            PlaceBeside(it, baseItem, insertType)
            Return it
        End Function

        ''' <summary>Moves an existing item (or group) into this group, below its items.</summary>
        Public Function AddItem(item As BaseLayoutItem) As BaseLayoutItem
            If item.Parent IsNot Nothing AndAlso item.Parent IsNot Me Then item.Parent.Items.Remove(item)
            Dim below As Integer = If(Items.Count = 0, 0, Items.Where(Function(i) i IsNot item).Select(Function(i) i.Location.Y + i.Size.Height).DefaultIfEmpty(0).Max)
            item.Location = New Point(0, below)
            If Not Items.Contains(item) Then Items.Add(item)
            Changed()
            Return item
        End Function

        ''' <summary>Moves an existing item into this group beside baseItem.</summary>
        Public Function AddItem(item As BaseLayoutItem, baseItem As BaseLayoutItem, insertType As DevExpress.XtraLayout.Utils.InsertType) As BaseLayoutItem
            AddItem(item)
            PlaceBeside(item, baseItem, insertType)
            Return item
        End Function

        Private Sub PlaceBeside(it As BaseLayoutItem, baseItem As BaseLayoutItem, insertType As DevExpress.XtraLayout.Utils.InsertType)
            If baseItem Is Nothing Then Return
            Dim b = baseItem.Location, h = it.Size.Height
            Select Case insertType
                Case DevExpress.XtraLayout.Utils.InsertType.Top, DevExpress.XtraLayout.Utils.InsertType.Bottom
                    Dim y = If(insertType = DevExpress.XtraLayout.Utils.InsertType.Top, b.Y, b.Y + baseItem.Size.Height)
                    For Each i As BaseLayoutItem In Items
                        If i IsNot it AndAlso i.Location.Y >= y Then i.Location = New Point(i.Location.X, i.Location.Y + h)
                    Next
                    it.Location = New Point(b.X, y)
                    it.Size = New Size(baseItem.Size.Width, h)
                Case Else
                    Dim w = baseItem.Size.Width \ 2
                    baseItem.Size = New Size(w, baseItem.Size.Height)
                    If insertType = DevExpress.XtraLayout.Utils.InsertType.Left Then
                        baseItem.Location = New Point(b.X + w, b.Y)
                        it.Location = b
                    Else
                        it.Location = New Point(b.X + w, b.Y)
                    End If
                    it.Size = New Size(w, baseItem.Size.Height)
            End Select
            Changed()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Enum CalendarView
        [Default]
        Classic
        Vista
    End Enum

    ''' <summary>Settings of the time part of a date editor's calendar.</summary>
    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class RepositoryItemDateEdit
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit
        Public Property CalendarView As CalendarView = CalendarView.Default
        Public Property CalendarTimeEditing As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    ''' <summary>An entry of a list editor.</summary>
    Public Class ListBoxItem
        Private _Value As Object
        Public Property Value As Object
            Get
                Dim c = TryCast(Me, CheckedListBoxItem)
                Return If(c IsNot Nothing, c.Value, _Value)
            End Get
            Set(value As Object)
                Dim c = TryCast(Me, CheckedListBoxItem)
                If c IsNot Nothing Then c.Value = value Else _Value = value
            End Set
        End Property
    End Class

    Partial Public Class CheckedListBoxItem
        Inherits ListBoxItem
        Public Property Enabled As Boolean = True
        Public Sub New(Value As Object, Description As String)
            Me.New(Value, Description, CheckState.Unchecked)
        End Sub
    End Class

    Public Class CheckedListBoxItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of CheckedListBoxItem)
        Public Overloads Function Add(value As Object, description As String, checkState As CheckState, enabled As Boolean) As CheckedListBoxItem
            Dim it As New CheckedListBoxItem(value, description, checkState) With {.Enabled = enabled}
            Add(it)
            Return it
        End Function
        Public Sub AddRange(items As CheckedListBoxItem())
            For Each it In items
                Add(it)
            Next
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItemCheckedComboBoxEdit
        Inherits RepositoryItemButtonEdit
        Public Property SelectAllItemCaption As String = ""
        Public Property SeparatorChar As Char = ","c
        Public ReadOnly Property Items As New DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    ''' <summary>Drop-down of check boxes: EditValue is the checked items' values joined by SeparatorChar, the text shows their captions.</summary>
    Public Class CheckedComboBoxEdit
        Inherits PopupBaseEdit
        Private _Value As String = ""

        Public Sub New()
            MyBase.New(New TextBox With {.ReadOnly = True}, New Repository.RepositoryItemCheckedComboBoxEdit)
            Properties.Buttons(0).Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Combo
            AddHandler ButtonClick, Sub(s, e) ShowPopup()
        End Sub

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemCheckedComboBoxEdit
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemCheckedComboBoxEdit)
            End Get
        End Property

        Private Function CheckedItems() As List(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem)
            Return Properties.Items.Where(Function(i) i.CheckState = CheckState.Checked).ToList
        End Function

        Public Overrides Property EditValue As Object
            Get
                Return _Value
            End Get
            Set(value As Object)
                _Value = If(value Is Nothing OrElse value Is DBNull.Value, "", Convert.ToString(value))
                Dim vals = _Value.Split(Properties.SeparatorChar).Select(Function(s) s.Trim).ToList
                For Each it In Properties.Items
                    it.CheckState = If(vals.Contains(Convert.ToString(it.Value)), CheckState.Checked, CheckState.Unchecked)
                Next
                Text = String.Join(Properties.SeparatorChar & " ", CheckedItems.Select(Function(i) i.ToString))
            End Set
        End Property

        ''' <summary>Checks every item.</summary>
        Public Sub CheckAll()
            For Each it In Properties.Items
                it.CheckState = CheckState.Checked
            Next
            RefreshEditValue()
        End Sub

        ''' <summary>Takes the checked items into EditValue and the text.</summary>
        Public Sub RefreshEditValue()
            EditValue = String.Join(Properties.SeparatorChar, CheckedItems.Select(Function(i) Convert.ToString(i.Value)))
        End Sub

        ''' <summary>Shows the items as a list of check boxes below the editor.</summary>
        Public Sub ShowPopup()
            ' The choices open as a ContextMenuStrip, and each click rewrites EditValue at once.
            ' This differs from DevExpress, whose drop-down is a checked list that takes the
            ' choice into EditValue only when the popup closes.
            If Not PopupAllowed() Then Return
            Dim cms As New ContextMenuStrip
            Dim boxes As New List(Of ToolStripMenuItem)
            If Properties.SelectAllItemCaption <> "" Then
                cms.Items.Add(Properties.SelectAllItemCaption, Nothing, Sub()
                                                                           For Each b In boxes
                                                                               b.Checked = True
                                                                           Next
                                                                       End Sub)
            End If
            For Each it In Properties.Items
                Dim captured = it
                Dim mi As New ToolStripMenuItem(it.ToString) With {.Checked = it.CheckState = CheckState.Checked, .CheckOnClick = True, .Enabled = it.Enabled}
                AddHandler mi.CheckedChanged, Sub()
                                                  captured.CheckState = If(mi.Checked, CheckState.Checked, CheckState.Unchecked)
                                                  RefreshEditValue()
                                              End Sub
                boxes.Add(mi)
                cms.Items.Add(mi)
            Next
            cms.Show(Me, New Point(0, Height))
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    ''' <summary>Combo box of the installed font names.</summary>
    Public Class FontEdit
        Inherits ComboBoxEdit
        Public Sub New()
            For Each f In FontFamily.Families
                Properties.Items.Add(f.Name)
            Next
        End Sub
    End Class

    ''' <summary>Colour editor: EditValue and Color hold the colour, the button opens a colour dialog.</summary>
    Public Class ColorPickEdit
        Inherits PopupBaseEdit
        Private _Color As Color = Color.Empty

        Public Sub New()
            MyBase.New(New TextBox With {.ReadOnly = True}, New Repository.RepositoryItemColorPickEdit)
            Properties.Buttons(0).Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Combo
            AddHandler ButtonClick, Sub(s, e) ShowPopup()
        End Sub

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemColorPickEdit
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemColorPickEdit)
            End Get
        End Property

        Public Property Color As Color
            Get
                Return _Color
            End Get
            Set(value As Color)
                _Color = value
                Inner.BackColor = If(value.IsEmpty, SystemColors.Window, value)
                Text = If(value.IsEmpty, "", If(value.IsNamedColor, value.Name, $"{value.R}, {value.G}, {value.B}"))
            End Set
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return _Color
            End Get
            Set(value As Object)
                Color = If(TypeOf value Is Color, CType(value, Color), Properties.AutomaticColor)
            End Set
        End Property

        Public Sub ShowPopup()
            ' A plain WinForms ColorDialog opens here, unlike DevExpress, whose ColorPickEdit
            ' drops down its own palette of colours below the editor.
            If Not PopupAllowed() Then Return
            Using dlg As New ColorDialog With {.Color = If(_Color.IsEmpty, Color.Black, _Color), .FullOpen = True}
                If dlg.ShowDialog(Me) = DialogResult.OK Then Color = dlg.Color
            End Using
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils
    ''' <summary>A list of images of one size, referred to by index.</summary>
    Public Class ImageCollection
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As System.ComponentModel.IContainer)
            container?.Add(Me)
        End Sub
        Public Property ImageSize As Size = New Size(16, 16)
        Public ReadOnly Property Images As New List(Of Image)
        Public Sub AddImage(image As Image)
            Images.Add(image)
        End Sub
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    ''' <summary>An entry of an image combo box: a value shown with a caption and an image index.</summary>
    Public Class ImageComboBoxItem
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemComboBox
        Public Shadows ReadOnly Property Items As New List(Of DevExpress.XtraEditors.Controls.ImageComboBoxItem)
        Public Property SmallImages As Object
        Public Property GlyphAlignment As DevExpress.Utils.HorzAlignment = DevExpress.Utils.HorzAlignment.Default
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Partial Public Class GridView
        ''' <summary>A double click in the grid of this view.</summary>
        Public Event DoubleClick As EventHandler
        Friend Sub RaiseDoubleClick(e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    Partial Public Class GridControl
        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            TryCast(MainView, Views.Grid.GridView)?.RaiseDoubleClick(e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum GridMenuType
        User
        Summary
        Column
        Group
        Row
    End Enum

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(menuType As GridMenuType, menu As DevExpress.XtraGrid.Menu.GridViewMenu, hitInfo As ViewInfo.GridHitInfo, point As Point)
            Me.MenuType = menuType
            Me.Menu = menu
            Me.HitInfo = hitInfo
            Me.Point = point
        End Sub
        Public ReadOnly Property MenuType As GridMenuType
        Public Property Menu As DevExpress.XtraGrid.Menu.GridViewMenu
        Public ReadOnly Property HitInfo As ViewInfo.GridHitInfo
        Public ReadOnly Property Point As Point
        Public Property Allow As Boolean = True
    End Class

    Partial Public Class GridView
        ''' <summary>Raised on a right click in the grid before its context menu opens.</summary>
        Public Event PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs)
        Friend Sub ShowContextMenu(pt As Point)
            Dim hi = CalcHitInfo(pt)
            ' Only Column, Row or User is ever chosen here, and Menu starts as Nothing for each,
            ' so no menu shows unless a handler sets e.Menu. DevExpress also reports other areas,
            ' such as group and summary menus, and hands a column header its built-in menu.
            Dim kind = If(hi.InColumnPanel, GridMenuType.Column, If(hi.InRow, GridMenuType.Row, GridMenuType.User))
            Dim e As New PopupMenuShowingEventArgs(kind, Nothing, hi, pt)
            RaiseEvent PopupMenuShowing(Me, e)
            If e.Allow AndAlso e.Menu IsNot Nothing AndAlso e.Menu.Items.Count > 0 Then e.Menu.ShowPopup(GridControl, pt)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Menu
    ''' <summary>The context menu of a grid view.</summary>
    Public Class GridViewMenu
        Inherits DevExpress.Utils.Menu.DXPopupMenu
        Public Sub New(view As DevExpress.XtraGrid.Views.Grid.GridView)
            Me.View = view
        End Sub
        Public ReadOnly Property View As DevExpress.XtraGrid.Views.Grid.GridView
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    Partial Public Class GridControl
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Right Then TryCast(MainView, Views.Grid.GridView)?.ShowContextMenu(e.Location)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Partial Public Class CheckedListBoxControl
        Public ReadOnly Property ItemCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Property SortOrder As SortOrder
            Get
                Return If(Sorted, SortOrder.Ascending, SortOrder.None)
            End Get
            Set(value As SortOrder)
                Sorted = value <> SortOrder.None
            End Set
        End Property

        Public Function GetItemChecked(index As Integer) As Boolean
            Dim it = TryCast(Items(index), Controls.CheckedListBoxItem)
            Return it IsNot Nothing AndAlso it.CheckState = CheckState.Checked
        End Function

        ''' <summary>The value of the entry: a CheckedListBoxItem's Value, else the entry itself.</summary>
        Public Function GetItemValue(index As Integer) As Object
            Dim it = TryCast(Items(index), Controls.CheckedListBoxItem)
            Return If(it IsNot Nothing, it.Value, Items(index))
        End Function

        Public Sub CheckAll()
            SetAll(CheckState.Checked)
        End Sub

        Public Sub UnCheckAll()
            SetAll(CheckState.Unchecked)
        End Sub

        Private Sub SetAll(state As CheckState)
            For Each it In Items.OfType(Of Controls.CheckedListBoxItem)()
                it.CheckState = state
            Next
            Invalidate()
        End Sub
    End Class
End Namespace

''' <summary>Items.Add(value, isChecked) of a CheckedListBoxControl: the value goes in as a CheckedListBoxItem.</summary>
Public Module CheckedListBoxItemsExtensions
    <System.Runtime.CompilerServices.Extension>
    Public Function Add(items As ListBox.ObjectCollection, value As Object, isChecked As Boolean) As Integer
        Return items.Add(New DevExpress.XtraEditors.Controls.CheckedListBoxItem(value, Nothing, If(isChecked, CheckState.Checked, CheckState.Unchecked)))
    End Function
End Module

''' <summary>LayoutControl.Items.FindByName: the item of that name, or Nothing.</summary>
Public Module LayoutItemsExtensions
    <System.Runtime.CompilerServices.Extension>
    Public Function FindByName(items As IEnumerable(Of DevExpress.XtraLayout.BaseLayoutItem), name As String) As DevExpress.XtraLayout.BaseLayoutItem
        Return items.FirstOrDefault(Function(i) i.Name = name)
    End Function
End Module

Namespace DevExpress.XtraLayout
    Partial Public Class LayoutControl
        Private _UpdateLockCount As Integer = 0
        ''' <summary>True between BeginUpdate and the matching EndUpdate.</summary>
        Public ReadOnly Property IsUpdateLocked As Boolean
            Get
                Return _UpdateLockCount > 0
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    ''' <summary>Scrolling container; the work is WinForms' ScrollableControl.</summary>
    Public Class XtraScrollableControl
        Inherits System.Windows.Forms.ScrollableControl
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Partial Public Class LayoutControlGroup
        ''' <summary>The caption image, kept in CaptionImageOptions.</summary>
        Public Property CaptionImage As Image
            Get
                Return CaptionImageOptions.Image
            End Get
            Set(value As Image)
                CaptionImageOptions.Image = value
                Changed()
            End Set
        End Property
        Public Property CaptionImageVisible As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    ''' <summary>Designers bracket the list box with BeginInit/EndInit.</summary>
    Partial Public Class ListBoxControl
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
