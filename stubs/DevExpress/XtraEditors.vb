' Stand-in for DevExpress WinForms (XtraEditors), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace DevExpress.Utils

    ''' <summary>
    ''' Imitates DevExpress editors, appearance types and menus on top of plain WinForms controls.
    ''' Each editor hosts a TextBox or ComboBox and hands text, key, mouse and focus events on to
    ''' it. Its Properties object writes the settings that WinForms can express straight into that
    ''' hosted control and keeps the others as plain values. ButtonEdit draws its editor buttons as
    ''' docked WinForms buttons, kept in step with the button collection through its Changed event.
    ''' DXPopupMenu shows its items as a ContextMenuStrip.
    ''' </summary>
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        [Custom]
    End Enum

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Partial Public Class TextOptions
        Public Property HAlignment As HorzAlignment = HorzAlignment.Default
        Public Property VAlignment As VertAlignment = VertAlignment.Default
        Public Property WordWrap As WordWrap = WordWrap.Default
    End Class

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Partial Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseBorderColor As Boolean
    End Class

    ''' <summary>Colours and font of a control part; kept as plain values.</summary>
    Partial Public Class AppearanceObject
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public ReadOnly Property TextOptions As New TextOptions
        Public ReadOnly Property Options As New AppearanceOptions
        Public Function GetFont() As Font
            Return If(Font, Control.DefaultFont)
        End Function
    End Class

    Partial Public Class FormatInfo
        Public Property FormatType As FormatType = FormatType.None
        Public Property FormatString As String = ""
    End Class

    Partial Public Class ImageOptions
        Public Property Image As Image
        Public Property SvgImage As Object
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    Partial Public Class UserLookAndFeel
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property SkinName As String = ""
        Public Property UseWindowsXPTheme As Boolean
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Mask

    Public Enum MaskType
        None
        DateTime
        DateTimeAdvancingCaret
        Numeric
        RegEx
        Simple
        Regular
    End Enum

    Partial Public Class MaskProperties
        Private _MaskType As MaskType = MaskType.None
        Private _EditMask As String = ""
        ''' <summary>Raised when the mask changes, so the editor shows its text in the new mask.</summary>
        Public Event Changed As EventHandler
        Public Property MaskType As MaskType
            Get
                Return _MaskType
            End Get
            Set(value As MaskType)
                _MaskType = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property EditMask As String
            Get
                Return _EditMask
            End Get
            Set(value As String)
                _EditMask = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property UseMaskAsDisplayFormat As Boolean
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        Ok
        Plus
        Minus
        Redo
        Undo
        Delete
        Ellipsis
        Combo
        DropDown
        Search
        Clear
        SpinUp
        SpinDown
        SpinRight
        SpinLeft
    End Enum

    ''' <summary>A button inside an editor; the editor raises ButtonClick/ButtonPressed with it.</summary>
    Partial Public Class EditorButton
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Private _Kind As ButtonPredefines = ButtonPredefines.Ellipsis
        Private _Visible As Boolean = True
        Private _Enabled As Boolean = True
        Private _Caption As String = ""
        ''' <summary>The collection holding the button; told of each change so that the editor redraws it.</summary>
        Friend Owner As EditorButtonCollection
        Public Property Kind As ButtonPredefines
            Get
                Return _Kind
            End Get
            Set(value As ButtonPredefines)
                _Kind = value
                If Owner IsNot Nothing Then Owner.OnButtonChanged()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                If Owner IsNot Nothing Then Owner.OnButtonChanged()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                If Owner IsNot Nothing Then Owner.OnButtonChanged()
            End Set
        End Property
        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value
                If Owner IsNot Nothing Then Owner.OnButtonChanged()
            End Set
        End Property
        Public Property ToolTip As String = ""
        Public Property Tag As Object
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions
        Public Property Index As Integer
    End Class

    Partial Public Class EditorButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of EditorButton)
        ''' <summary>Raised when a button is added, removed or changed.</summary>
        Friend Event Changed As EventHandler
        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            MyBase.InsertItem(index, item)
            item.Owner = Me
            Renumber()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Renumber()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Renumber()
        End Sub
        Private Sub Renumber()
            For i As Integer = 0 To Count - 1
                Me(i).Index = i
            Next
            OnButtonChanged()
        End Sub
        Friend Sub OnButtonChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Public Sub AddRange(buttons As EditorButton())
            For Each b In buttons
                Add(b)
            Next
        End Sub
    End Class

    Partial Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As EditorButton
    End Class

    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Partial Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class

    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)

    ''' <summary>The items of a combo editor; kept in the WinForms ComboBox it belongs to.</summary>
    Partial Public Class ComboBoxItemCollection
        Implements IEnumerable
        Private ReadOnly _Owner As ComboBox
        Private ReadOnly _Own As New ArrayList
        Public Sub New(owner As ComboBox)
            _Owner = owner
        End Sub
        Private ReadOnly Property Inner As IList
            Get
                If _Owner IsNot Nothing Then Return _Owner.Items
                Return _Own
            End Get
        End Property
        Public Function Add(item As Object) As Integer
            Return Inner.Add(item)
        End Function
        Public Sub AddRange(items As Object())
            For Each i In items
                Inner.Add(i)
            Next
        End Sub
        Public Sub Insert(index As Integer, item As Object)
            Inner.Insert(index, item)
        End Sub
        Public Sub Remove(item As Object)
            Inner.Remove(item)
        End Sub
        Public Sub RemoveAt(index As Integer)
            Inner.RemoveAt(index)
        End Sub
        Public Sub Clear()
            Inner.Clear()
        End Sub
        Public Function Contains(item As Object) As Boolean
            Return Inner.Contains(item)
        End Function
        Public Function IndexOf(item As Object) As Integer
            Return Inner.IndexOf(item)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Inner.Count
            End Get
        End Property
        Default Public Property Item(index As Integer) As Object
            Get
                Return Inner(index)
            End Get
            Set(value As Object)
                Inner(index) = value
            End Set
        End Property
        Public Sub BeginUpdate()
            If _Owner IsNot Nothing Then _Owner.BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            If _Owner IsNot Nothing Then _Owner.EndUpdate()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Inner.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Editor settings; those with an effect are handed on to the WinForms control of the editor.</summary>
    Partial Public Class RepositoryItem
        Protected Friend OwnerControl As Control
        ''' <summary>
        ''' These appearance values are kept here but are not written to the hosted control, so
        ''' colours and fonts set through them do not show, unlike DevExpress, which paints the
        ''' editor with them.
        ''' </summary>
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceReadOnly As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceFocused As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New DevExpress.Utils.AppearanceObject
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Public Property AccessibleName As String
        Public Property AccessibleDescription As String
        Public Property AutoHeight As Boolean = True
        Private _ReadOnly As Boolean
        Public Overridable Property [ReadOnly] As Boolean
            Get
                Return _ReadOnly
            End Get
            Set(value As Boolean)
                _ReadOnly = value
                ' Only a hosted TextBoxBase is made read-only, so a ComboBoxEdit with ReadOnly set
                ' still lets a value be picked from its list, unlike DevExpress, where a read-only
                ' editor refuses changes.
                Dim tb = TryCast(OwnerControl, TextBoxBase)
                If tb IsNot Nothing Then tb.ReadOnly = value
            End Set
        End Property
        Public Property UseReadOnlyAppearance As Boolean = True
    End Class

    Partial Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public ReadOnly Property Mask As New DevExpress.XtraEditors.Mask.MaskProperties
        Public ReadOnly Property DisplayFormat As New DevExpress.Utils.FormatInfo
        Public ReadOnly Property EditFormat As New DevExpress.Utils.FormatInfo
        Public Property EditMask As String
            Get
                Return Mask.EditMask
            End Get
            Set(value As String)
                Mask.EditMask = value
            End Set
        End Property
        ''' <summary>
        ''' The prompt is stored but never drawn, so an empty editor shows blank here, whereas
        ''' DevExpress shows this prompt text in the empty editor.
        ''' </summary>
        Public Property NullValuePrompt As String = ""
        Public Property NullValuePromptShowForEmptyValue As Boolean
        Public Property ShowNullValuePromptWhenFocused As Boolean
        Public Property NullText As String = ""
        Public Property UseMaskAsDisplayFormat As Boolean
        Private _MaxLength As Integer
        Public Property MaxLength As Integer
            Get
                Return _MaxLength
            End Get
            Set(value As Integer)
                _MaxLength = value
                Dim tb = TryCast(OwnerControl, TextBoxBase)
                If tb IsNot Nothing Then tb.MaxLength = If(value <= 0, 32767, value)
                Dim cb = TryCast(OwnerControl, ComboBox)
                If cb IsNot Nothing Then cb.MaxLength = Math.Max(0, value)
            End Set
        End Property
        Private _CharacterCasing As CharacterCasing = CharacterCasing.Normal
        Public Property CharacterCasing As CharacterCasing
            Get
                Return _CharacterCasing
            End Get
            Set(value As CharacterCasing)
                _CharacterCasing = value
                Dim tb = TryCast(OwnerControl, TextBox)
                If tb IsNot Nothing Then tb.CharacterCasing = value
            End Set
        End Property
        Private _UseSystemPasswordChar As Boolean
        Public Property UseSystemPasswordChar As Boolean
            Get
                Return _UseSystemPasswordChar
            End Get
            Set(value As Boolean)
                _UseSystemPasswordChar = value
                Dim tb = TryCast(OwnerControl, TextBox)
                If tb IsNot Nothing Then tb.UseSystemPasswordChar = value
            End Set
        End Property
        ''' <summary>
        ''' This character is not handed to the hosted TextBox, so typed text stays readable, unlike
        ''' DevExpress, which shows each character as the password character.
        ''' </summary>
        Public Property PasswordChar As Char
    End Class

    Partial Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public ReadOnly Property Buttons As New DevExpress.XtraEditors.Controls.EditorButtonCollection
        Private _TextEditStyle As DevExpress.XtraEditors.Controls.TextEditStyles = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Public Property TextEditStyle As DevExpress.XtraEditors.Controls.TextEditStyles
            Get
                Return _TextEditStyle
            End Get
            Set(value As DevExpress.XtraEditors.Controls.TextEditStyles)
                _TextEditStyle = value
                Dim tb = TryCast(OwnerControl, TextBoxBase)
                If tb IsNot Nothing Then tb.ReadOnly = [ReadOnly] OrElse value <> DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                Dim cb = TryCast(OwnerControl, ComboBox)
                If cb IsNot Nothing Then cb.DropDownStyle = If(value = DevExpress.XtraEditors.Controls.TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            End Set
        End Property
    End Class

    Partial Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
        Private _ScrollBars As ScrollBars = ScrollBars.Vertical
        Public Property ScrollBars As ScrollBars
            Get
                Return _ScrollBars
            End Get
            Set(value As ScrollBars)
                _ScrollBars = value
                Dim tb = TryCast(OwnerControl, TextBox)
                If tb IsNot Nothing Then tb.ScrollBars = value
            End Set
        End Property
        ''' <summary>
        ''' Stored only; the hosted TextBox keeps its own wrapping and does not follow this value as
        ''' a DevExpress memo editor does.
        ''' </summary>
        Public Property WordWrap As Boolean = True
    End Class

    Partial Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit
        ''' <summary>
        ''' MinValue and MaxValue are stored but no typed or set date is checked against them,
        ''' unlike DevExpress, which keeps the date inside the range.
        ''' </summary>
        Public Property MinValue As Date = Date.MinValue
        Public Property MaxValue As Date = Date.MinValue
        Public Property ShowClear As Boolean
        Public Property ShowToday As Boolean = True
    End Class

    Partial Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Private _Items As DevExpress.XtraEditors.Controls.ComboBoxItemCollection
        Public ReadOnly Property Items As DevExpress.XtraEditors.Controls.ComboBoxItemCollection
            Get
                If _Items Is Nothing Then _Items = New DevExpress.XtraEditors.Controls.ComboBoxItemCollection(TryCast(OwnerControl, ComboBox))
                Return _Items
            End Get
        End Property
        Public Property PopupSizeable As Boolean = True
        Public Property Sorted As Boolean
        ''' <summary>
        ''' Neither this row count nor Sorted is handed to the hosted ComboBox, so the list height
        ''' and order do not follow them as they do in DevExpress.
        ''' </summary>
        Public Property DropDownRows As Integer = 7
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Partial Public Class XtraForm
        Inherits Form
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
    End Class

    Partial Public Class XtraUserControl
        Inherits UserControl
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
    End Class

    ''' <summary>Base of the editors: a WinForms Control.</summary>
    Partial Public Class BaseControl
        Inherits Control
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public Property ToolTip As String = ""
        Public Property ToolTipTitle As String = ""
        Public Property StyleController As Object
    End Class

    Partial Public Class PanelControl
        Inherits Panel
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default
    End Class

    Partial Public Class GroupControl
        Inherits PanelControl
    End Class

    Partial Public Class LabelControl
        Inherits Label
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions
        Public Property ToolTip As String = ""
        Public Property StyleController As Object
        Public Property AutoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Default
        Public Property LineVisible As Boolean
        Public Property ImageAlignToText As DevExpress.XtraEditors.ImageAlignToText
    End Class

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    Partial Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public Property ToolTip As String = ""
        Public Property ToolTipTitle As String = ""
        Public Property StyleController As Object
        Public Property AutoWidthInLayoutControl As Boolean
        Public Property PaintStyle As Integer
        Public Shadows Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
                MyBase.Image = value
            End Set
        End Property
    End Class

    ''' <summary>Base of the editors: hosts a WinForms edit control (Inner) and hands text, keys, mouse and focus on to it.</summary>
    Partial Public Class BaseEdit
        Inherits BaseControl
        Protected Friend ReadOnly Inner As Control
        Private ReadOnly _Properties As Repository.RepositoryItemTextEdit
        Private _LastText As String = ""
        Private _InChange As Boolean
        ''' <summary>
        ''' The error text is stored but no error icon or message is shown, unlike DevExpress, which
        ''' marks the editor while ErrorText is set.
        ''' </summary>
        Public Property ErrorText As String = ""
        Public Event EditValueChanging As DevExpress.XtraEditors.Controls.ChangingEventHandler
        Public Event EditValueChanged As EventHandler
        Protected Sub New(inner As Control, properties As Repository.RepositoryItemTextEdit)
            Me.Inner = inner
            _Properties = properties
            _Properties.OwnerControl = inner
            inner.Dock = DockStyle.Fill
            Controls.Add(inner)
            Height = inner.PreferredSize.Height
            AddHandler inner.TextChanged, AddressOf InnerTextChanged
            AddHandler inner.KeyDown, Sub(o, e) OnKeyDown(e)
            AddHandler inner.KeyUp, Sub(o, e) OnKeyUp(e)
            AddHandler inner.KeyPress, Sub(o, e) OnKeyPress(e)
            AddHandler inner.MouseClick, Sub(o, e) OnMouseClick(e)
            AddHandler inner.MouseDoubleClick, Sub(o, e) OnMouseDoubleClick(e)
            AddHandler inner.MouseUp, Sub(o, e) OnMouseUp(e)
            AddHandler inner.MouseDown, Sub(o, e) OnMouseDown(e)
            AddHandler inner.GotFocus, Sub(o, e) OnGotFocus(e)
            AddHandler inner.LostFocus, Sub(o, e) OnLostFocus(e)
        End Sub
        Protected Function PropertiesBase() As Repository.RepositoryItemTextEdit
            Return _Properties
        End Function
        Public ReadOnly Property Properties As Repository.RepositoryItemTextEdit
            Get
                Return _Properties
            End Get
        End Property
        Public Overrides Property Text As String
            Get
                Return Inner.Text
            End Get
            Set(value As String)
                Inner.Text = value
            End Set
        End Property
        Public Overrides Property Font As Font
            Get
                Return MyBase.Font
            End Get
            Set(value As Font)
                MyBase.Font = value
                Inner.Font = value
            End Set
        End Property
        Public Shadows Function Focus() As Boolean
            Return Inner.Focus()
        End Function
        Public ReadOnly Property EditorContainsFocus As Boolean
            Get
                Return Inner.ContainsFocus
            End Get
        End Property
        Public Overridable Property EditValue As Object
            Get
                ' The value read back is the text, so a number or other object set through
                ' EditValue returns as a string, whereas DevExpress returns the object that was
                ' set.
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse value Is DBNull.Value, "", Convert.ToString(value))
            End Set
        End Property
        Public Property SelectionStart As Integer
            Get
                If TypeOf Inner Is TextBoxBase Then Return CType(Inner, TextBoxBase).SelectionStart
                If TypeOf Inner Is ComboBox Then Return CType(Inner, ComboBox).SelectionStart
                Return 0
            End Get
            Set(value As Integer)
                If TypeOf Inner Is TextBoxBase Then CType(Inner, TextBoxBase).SelectionStart = value
                If TypeOf Inner Is ComboBox Then CType(Inner, ComboBox).SelectionStart = value
            End Set
        End Property
        Public Property SelectionLength As Integer
            Get
                If TypeOf Inner Is TextBoxBase Then Return CType(Inner, TextBoxBase).SelectionLength
                If TypeOf Inner Is ComboBox Then Return CType(Inner, ComboBox).SelectionLength
                Return 0
            End Get
            Set(value As Integer)
                If TypeOf Inner Is TextBoxBase Then CType(Inner, TextBoxBase).SelectionLength = value
                If TypeOf Inner Is ComboBox Then CType(Inner, ComboBox).SelectionLength = value
            End Set
        End Property
        Public Sub SelectAll()
            If TypeOf Inner Is TextBoxBase Then CType(Inner, TextBoxBase).SelectAll()
            If TypeOf Inner Is ComboBox Then CType(Inner, ComboBox).SelectAll()
        End Sub
        Private Sub InnerTextChanged(sender As Object, e As EventArgs)
            If _InChange Then Return
            Dim args As New DevExpress.XtraEditors.Controls.ChangingEventArgs(_LastText, Inner.Text)
            RaiseEvent EditValueChanging(Me, args)
            If args.Cancel Then
                _InChange = True
                Dim pos = Math.Max(0, SelectionStart - 1)
                Inner.Text = _LastText
                SelectionStart = Math.Min(pos, Inner.Text.Length)
                _InChange = False
                Return
            End If
            _LastText = Inner.Text
            OnTextChanged(EventArgs.Empty)
            OnEditValueChanged()
        End Sub
        ''' <summary>Raises EditValueChanged; an editor whose value is not its text raises it when its value changes.</summary>
        Protected Overridable Sub OnEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Text editor: hosts a WinForms TextBox; EditValue is the text. EditValueChanging may cancel a change.</summary>
    Partial Public Class TextEdit
        Inherits BaseEdit
        Public Sub New()
            Me.New(New TextBox, New Repository.RepositoryItemTextEdit)
        End Sub
        Protected Sub New(inner As Control, properties As Repository.RepositoryItemTextEdit)
            MyBase.New(inner, properties)
            AddHandler properties.Mask.Changed, Sub(o, e) If SimpleMask() <> "" Then Text = Text
        End Sub

        ' Simple masks (MaskType.Simple), as the real editor shows them: the mask's literals stand in
        ' place, '0' (digit), '9' (digit or space) and '#' (digit, space, + or -) are placeholders shown
        ' as "_" until typed; "." stands for the culture's decimal separator, "\" makes the next a literal.
        Private Function SimpleMask() As String
            ' Any other MaskType, including Numeric, DateTime and RegEx, gives no mask here and
            ' leaves typing free, whereas DevExpress enforces those masks too.
            If Properties.Mask.MaskType <> DevExpress.XtraEditors.Mask.MaskType.Simple Then Return ""
            Return Properties.Mask.EditMask
        End Function
        Private Function MaskSlots() As List(Of KeyValuePair(Of Boolean, Char))
            Dim Slots As New List(Of KeyValuePair(Of Boolean, Char))
            Dim M = SimpleMask()
            Dim i = 0
            While i < M.Length
                Dim c = M(i)
                If c = "\"c AndAlso i + 1 < M.Length Then
                    i += 1 : Slots.Add(New KeyValuePair(Of Boolean, Char)(False, M(i)))
                ElseIf c = "0"c OrElse c = "9"c OrElse c = "#"c Then
                    Slots.Add(New KeyValuePair(Of Boolean, Char)(True, c))
                ElseIf c = "."c Then
                    Slots.Add(New KeyValuePair(Of Boolean, Char)(False, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)))
                Else
                    Slots.Add(New KeyValuePair(Of Boolean, Char)(False, c))
                End If
                i += 1
            End While
            Return Slots
        End Function
        Private Shared Function Accepts(Kind As Char, c As Char) As Boolean
            If Char.IsDigit(c) Then Return True
            If Kind = "9"c Then Return c = " "c
            If Kind = "#"c Then Return c = " "c OrElse c = "+"c OrElse c = "-"c
            Return False
        End Function
        ''' <summary>Puts one typed character into the masked text at Pos: into the placeholder there, or past the literal it names; gives the position after it, or -1 where the mask does not take it.</summary>
        Private Shared Function PutChar(Slots As List(Of KeyValuePair(Of Boolean, Char)), Shown As Char(), Pos As Integer, c As Char) As Integer
            Dim IsSep = Function(l As Char) (l = "."c OrElse l = ","c) AndAlso (c = "."c OrElse c = ","c)
            While Pos < Slots.Count
                If Not Slots(Pos).Key Then
                    If Slots(Pos).Value = c OrElse IsSep(Slots(Pos).Value) Then Return Pos + 1
                    Pos += 1
                ElseIf Accepts(Slots(Pos).Value, c) OrElse c = "_"c Then
                    Shown(Pos) = c
                    Return Pos + 1
                Else
                    For j = Pos + 1 To Slots.Count - 1
                        If Not Slots(j).Key AndAlso (Slots(j).Value = c OrElse IsSep(Slots(j).Value)) Then Return j + 1
                    Next
                    Return -1
                End If
            End While
            Return -1
        End Function
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                If SimpleMask() = "" Then MyBase.Text = value : Return
                Dim Slots = MaskSlots()
                Dim Shown = Slots.Select(Function(sl) If(sl.Key, "_"c, sl.Value)).ToArray()
                Dim Pos = 0
                For Each c In If(value, "")
                    Dim N = PutChar(Slots, Shown, Pos, c)
                    If N > -1 Then Pos = N
                Next
                MyBase.Text = New String(Shown)
            End Set
        End Property
        ''' <summary>A typed character fills the placeholder at the caret (literals are passed over); Backspace clears the one before it.</summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse SimpleMask() = "" OrElse Properties.ReadOnly Then Return
            If Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> ChrW(8) Then Return
            e.Handled = True
            TypeIn(e.KeyChar)
        End Sub
        Private Sub TypeIn(KeyChar As Char)
            Dim Slots = MaskSlots()
            Dim Shown = MyBase.Text.PadRight(Slots.Count, "_"c).Substring(0, Slots.Count).ToCharArray()
            Dim Pos = Math.Min(SelectionStart, Slots.Count)
            For i = Pos To Math.Min(Pos + SelectionLength, Slots.Count) - 1
                If Slots(i).Key Then Shown(i) = "_"c
            Next
            If KeyChar = ChrW(8) Then
                If SelectionLength = 0 Then
                    Do
                        Pos -= 1
                    Loop While Pos >= 0 AndAlso Not Slots(Pos).Key
                    If Pos < 0 Then Return
                    Shown(Pos) = "_"c
                End If
            Else
                Dim N = PutChar(Slots, Shown, Pos, KeyChar)
                If N = -1 Then Return
                Pos = N
            End If
            MyBase.Text = New String(Shown)
            SelectionStart = Pos
            SelectionLength = 0
        End Sub
        ''' <summary>The caret stays on the mask's editable places (End or a click after the text leaves it on the last one; Backspace there clears the last one); Delete clears the placeholder at the caret and keeps the literals.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If SimpleMask() <> "" AndAlso SelectionLength = 0 AndAlso e.KeyCode <> Keys.Back Then SelectionStart = Math.Min(SelectionStart, MaskSlots().FindLastIndex(Function(sl) sl.Key))
            MyBase.OnKeyDown(e)
            If e.Handled OrElse e.KeyCode <> Keys.Delete OrElse SimpleMask() = "" OrElse Properties.ReadOnly Then Return
            e.Handled = True
            Dim Pos = SelectionStart
            If SelectionLength = 0 Then SelectionLength = 1
            TypeIn(ChrW(8))
            SelectionStart = Pos
        End Sub
    End Class

    ''' <summary>Text editor with buttons; a click on a button arrives as ButtonClick/ButtonPressed.</summary>
    Partial Public Class ButtonEdit
        Inherits TextEdit
        Public Sub New()
            Me.New(New TextBox, New Repository.RepositoryItemButtonEdit)
        End Sub
        Protected Sub New(inner As Control, properties As Repository.RepositoryItemButtonEdit)
            MyBase.New(inner, properties)
            AddHandler properties.Buttons.Changed, Sub(o, e) SyncButtons()
            properties.Buttons.Add(New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis))
        End Sub
        ' The drawn buttons: one WinForms Button per editor button, docked right of the text in
        ' the collection's order; a mouse press raises ButtonPressed, the click ButtonClick.
        Private ReadOnly _Drawn As New Dictionary(Of DevExpress.XtraEditors.Controls.EditorButton, Button)
        ''' <summary>Whether an editor button is drawn: the visible ones, except a drop-down arrow that the hosted ComboBox draws itself.</summary>
        Protected Overridable Function ShowsButton(b As DevExpress.XtraEditors.Controls.EditorButton) As Boolean
            Return b.Visible AndAlso Not (b.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Combo AndAlso TypeOf Inner Is ComboBox)
        End Function
        Private Sub SyncButtons()
            Dim list = Properties.Buttons
            For Each old In _Drawn.Keys.Where(Function(k) Not list.Contains(k)).ToList()
                Controls.Remove(_Drawn(old))
                _Drawn(old).Dispose()
                _Drawn.Remove(old)
            Next
            For i As Integer = 0 To list.Count - 1
                Dim eb = list(i)
                Dim btn As Button = Nothing
                If Not _Drawn.TryGetValue(eb, btn) Then
                    btn = New EditorButtonControl With {.Dock = DockStyle.Right, .TabStop = False}
                    AddHandler btn.MouseDown, Sub(o, e)
                                                  If e.Button = MouseButtons.Left AndAlso eb.Enabled Then RaiseEvent ButtonPressed(Me, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(eb))
                                              End Sub
                    AddHandler btn.Click, Sub(o, e)
                                              If eb.Enabled Then RaiseEvent ButtonClick(Me, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(eb))
                                          End Sub
                    _Drawn(eb) = btn
                End If
                ' A button is put (back) in when it is new or the editor's controls were taken out.
                If btn.Parent IsNot Me Then Controls.Add(btn)
                Controls.SetChildIndex(btn, i + 1)
                btn.Enabled = eb.Enabled
                btn.Image = If(eb.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, If(eb.ImageOptions.Image, eb.Image), Nothing)
                btn.Text = If(Not String.IsNullOrEmpty(eb.Caption), eb.Caption, If(btn.Image IsNot Nothing, "", ButtonGlyph(eb.Kind)))
                btn.Width = Math.Max(Height + 2, TextRenderer.MeasureText(btn.Text, btn.Font).Width + 8)
                btn.Visible = ShowsButton(eb)
            Next
        End Sub
        Private Shared Function ButtonGlyph(kind As DevExpress.XtraEditors.Controls.ButtonPredefines) As String
            Select Case kind
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis : Return "..."
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, DevExpress.XtraEditors.Controls.ButtonPredefines.Close, DevExpress.XtraEditors.Controls.ButtonPredefines.Clear : Return "×"
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown, DevExpress.XtraEditors.Controls.ButtonPredefines.Down, DevExpress.XtraEditors.Controls.ButtonPredefines.SpinDown : Return "▼"
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Up, DevExpress.XtraEditors.Controls.ButtonPredefines.SpinUp : Return "▲"
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Plus : Return "+"
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Minus : Return "-"
                Case Else : Return ""
            End Select
        End Function
        ''' <summary>An editor button does not take the focus from the text.</summary>
        Private Class EditorButtonControl
            Inherits Button
            Public Sub New()
                SetStyle(ControlStyles.Selectable, False)
            End Sub
        End Class
        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemButtonEdit
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemButtonEdit)
            End Get
        End Property
        Public Event ButtonClick As DevExpress.XtraEditors.Controls.ButtonPressedEventHandler
        Public Event ButtonPressed As DevExpress.XtraEditors.Controls.ButtonPressedEventHandler
        ''' <summary>Presses an editor button as a user click does.</summary>
        Public Sub PerformClick(button As DevExpress.XtraEditors.Controls.EditorButton)
            If button Is Nothing OrElse Not button.Enabled Then Return
            RaiseEvent ButtonPressed(Me, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(button))
            RaiseEvent ButtonClick(Me, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(button))
        End Sub
    End Class

    Partial Public Class MemoEdit
        Inherits TextEdit
        Public Sub New()
            MyBase.New(New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .AcceptsReturn = True}, New Repository.RepositoryItemMemoEdit)
        End Sub
        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemMemoEdit
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemMemoEdit)
            End Get
        End Property
    End Class

    ''' <summary>Date editor: text box holding a date; EditValue is a Date or Nothing.</summary>
    Partial Public Class DateEdit
        Inherits PopupBaseEdit
        Public Sub New()
            MyBase.New(New TextBox, New Repository.RepositoryItemDateEdit)
            Properties.Buttons(0).Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Combo
        End Sub
        ''' <summary>The date is typed: no calendar drops down here, so the drop-down arrow is not drawn.</summary>
        Protected Overrides Function ShowsButton(b As DevExpress.XtraEditors.Controls.EditorButton) As Boolean
            ' No calendar is dropped down for this editor, unlike the DevExpress DateEdit, whose
            ' drop-down button opens one.
            Return MyBase.ShowsButton(b) AndAlso b.Kind <> DevExpress.XtraEditors.Controls.ButtonPredefines.Combo
        End Function
        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemDateEdit
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemDateEdit)
            End Get
        End Property
        Private Function Format() As String
            Dim f = Properties.DisplayFormat.FormatString
            If String.IsNullOrEmpty(f) Then f = Properties.Mask.EditMask
            ' Without a display format or mask this falls back to a fixed day.month.year pattern,
            ' whereas DevExpress uses the current culture's short date pattern.
            If String.IsNullOrEmpty(f) Then f = "dd.MM.yyyy"
            Return f
        End Function
        ''' <summary>The date held: a date typed in full is taken at once, other typed text only when it is accepted (Enter, leaving the field); until then the last valid date stands.</summary>
        Private _Value As Object
        Private Function Parse(s As String) As Object
            Dim d As Date
            If Date.TryParse(s, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) Then Return d
            If Date.TryParseExact(s, Format(), Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function
        Public Overrides Property EditValue As Object
            Get
                Return _Value
            End Get
            Set(value As Object)
                Dim Old = _Value
                Dim s = If(value Is Nothing OrElse value Is DBNull.Value, "", If(TypeOf value Is Date, CDate(value).ToString(Format()), Convert.ToString(value)))
                _Value = If(TypeOf value Is Date, value, Parse(s))
                Text = s
                If Not Object.Equals(Old, _Value) Then MyBase.OnEditValueChanged()
            End Set
        End Property
        ''' <summary>Typing: a date typed in full (in the editor's format, as its mask shows it) becomes the value at once, as the real editor's value follows a valid typed date; other text changes the text only.</summary>
        Protected Overrides Sub OnEditValueChanged()
            Dim d As Date
            If Not Date.TryParseExact(Text, Format(), Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) OrElse TypeOf _Value Is Date AndAlso CDate(_Value).ToString(Format()) = Text Then Return
            _Value = d
            MyBase.OnEditValueChanged()
        End Sub
        ''' <summary>Takes the text: a date, or empty text; text that is no date gives the last valid date back.</summary>
        Private Sub Accept()
            EditValue = If(Parse(Text), If(Text.Trim = "", Nothing, _Value))
        End Sub
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Accept()
            MyBase.OnValidating(e)
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then Accept()
            MyBase.OnKeyDown(e)
        End Sub
        Public Property DateTime As Date
            Get
                Dim v = EditValue
                Return If(v Is Nothing, Date.MinValue, CDate(v))
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property
    End Class

    ''' <summary>Combo editor: hosts a WinForms ComboBox; Properties.Items are its items.</summary>
    Partial Public Class ComboBoxEdit
        Inherits PopupBaseEdit
        Public Sub New()
            MyBase.New(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDown}, New Repository.RepositoryItemComboBox)
            Properties.Buttons(0).Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Combo
            ' A pick in the open list is committed when the list closes (Mono sets the index before it hides the list).
            AddHandler Combo.SelectedIndexChanged, Sub(o, e)
                                                       _PickInList = Combo.DroppedDown
                                                       If _PickInList Then Return
                                                       RaiseEvent SelectedIndexChanged(Me, e)
                                                       RaiseEvent SelectedValueChanged(Me, e)
                                                   End Sub
            AddHandler Combo.DropDownClosed, Sub(o, e)
                                                 If Not _PickInList Then Return
                                                 _PickInList = False
                                                 RaiseEvent SelectedIndexChanged(Me, e)
                                                 RaiseEvent SelectedValueChanged(Me, e)
                                             End Sub
            ' A refused QueryPopUp closes the list again as soon as it opens.
            AddHandler Combo.DropDown, Sub(o, e)
                                           If Not PopupAllowed() Then Combo.BeginInvoke(New Action(Sub() Combo.DroppedDown = False))
                                       End Sub
        End Sub
        Private _PickInList As Boolean
        Private ReadOnly Property Combo As ComboBox
            Get
                Return CType(Inner, ComboBox)
            End Get
        End Property
        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemComboBox
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemComboBox)
            End Get
        End Property
        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler
        Public Property SelectedIndex As Integer
            Get
                Return Combo.SelectedIndex
            End Get
            Set(value As Integer)
                Combo.SelectedIndex = value
            End Set
        End Property
        Public Property SelectedItem As Object
            Get
                Return Combo.SelectedItem
            End Get
            Set(value As Object)
                Combo.SelectedItem = value
            End Set
        End Property
        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                Return Combo.DroppedDown
            End Get
        End Property
        Public Overrides Property EditValue As Object
            Get
                If Combo.SelectedItem IsNot Nothing Then Return Combo.SelectedItem
                Return Text
            End Get
            Set(value As Object)
                Dim i = If(value Is Nothing, -1, Combo.Items.IndexOf(value))
                If i >= 0 Then
                    Combo.SelectedIndex = i
                Else
                    Text = If(value Is Nothing OrElse value Is DBNull.Value, "", Convert.ToString(value))
                End If
            End Set
        End Property
        Public Sub ShowPopup()
            If PopupAllowed() Then Combo.DroppedDown = True
        End Sub
        Public Sub ClosePopup()
            Combo.DroppedDown = False
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Menu

    Partial Public Class DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Sub New(caption As String, click As EventHandler)
            Me.Caption = caption
            If click IsNot Nothing Then AddHandler Me.Click, click
        End Sub
        Public Property Caption As String = ""
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property BeginGroup As Boolean
        Public Property Tag As Object
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions
        Public Event Click As EventHandler
        Public Sub PerformClick()
            If Enabled Then RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class DXMenuCheckItem
        Inherits DXMenuItem
    End Class

    Partial Public Class DXSubMenuItem
        Inherits DXMenuItem
        Public ReadOnly Property Items As New List(Of DXMenuItem)
    End Class

    Partial Public Class DXPopupMenu
        Inherits DXSubMenuItem
        ''' <summary>Shows the items as a WinForms context menu.</summary>
        Public Sub ShowPopup(control As Control, pos As Point)
            Dim cms As New ContextMenuStrip
            FillItems(cms.Items, Items)
            cms.Show(control, pos)
        End Sub

        Private Shared Sub FillItems(target As ToolStripItemCollection, source As List(Of DXMenuItem))
            For Each it In source
                If Not it.Visible Then Continue For
                If it.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator)
                Dim mi As New ToolStripMenuItem(it.Caption) With {.Enabled = it.Enabled, .ShortcutKeys = it.Shortcut, .Image = it.ImageOptions.Image}
                If it.SuperTip IsNot Nothing Then mi.ToolTipText = it.SuperTip.ToString()
                Dim captured = it
                Dim check = TryCast(it, DXMenuCheckItem)
                If check IsNot Nothing Then mi.Checked = check.Checked
                Dim subMenu = TryCast(it, DXSubMenuItem)
                If subMenu IsNot Nothing Then FillItems(mi.DropDownItems, subMenu.Items)
                AddHandler mi.Click, Sub()
                                         If check IsNot Nothing Then check.Checked = Not check.Checked
                                         captured.PerformClick()
                                     End Sub
                target.Add(mi)
            Next
        End Sub
    End Class

End Namespace
