' Stand-in for ComponentFactory Krypton Toolkit, written from this repository's callers (part 009); not the vendor's code.
Imports System.ComponentModel

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A button with a drop-down part: the drop part (the whole button unless Splitter) raises DropDown and opens ContextMenuStrip.</summary>
    Public Class KryptonDropButton
        Inherits KryptonButton
        Private Const cArrowWidth As Integer = 16
        Public Event DropDown As EventHandler
        Public Property Splitter As Boolean = True

        Protected Overrides Sub OnMouseUp(mevent As MouseEventArgs)
            _LastX = mevent.X
            MyBase.OnMouseUp(mevent)
        End Sub
        Private _LastX As Integer = -1

        Protected Overrides Sub OnClick(e As EventArgs)
            Dim onArrow As Boolean = Not Splitter OrElse (_LastX >= 0 AndAlso _LastX >= Width - cArrowWidth)
            _LastX = -1
            ' The drop part raises DropDown also without a ContextMenuStrip: callers show their own menu in the handler.
            If onArrow Then
                PerformDropDown()
            Else
                MyBase.OnClick(e)
            End If
        End Sub

        Public Sub PerformDropDown()
            RaiseEvent DropDown(Me, EventArgs.Empty)
            If ContextMenuStrip IsNot Nothing AndAlso IsHandleCreated Then ContextMenuStrip.Show(Me, New Point(0, Height))
        End Sub
    End Class

    Public Class ColorEventArgs
        Inherits EventArgs
        Public Sub New(color As Color)
            Me.Color = color
        End Sub
        Public ReadOnly Property Color As Color
    End Class

    Public Class ColorButtonStrings
        Public Property MoreColors As String = ""
        Public Property RecentColors As String = ""
        Public Property StandardColors As String = ""
        Public Property ThemeColors As String = ""
        Public Property NoColor As String = ""
    End Class

    ''' <summary>A button that picks a colour in a ColorDialog and raises SelectedColorChanged.</summary>
    Public Class KryptonColorButton
        Inherits KryptonButton
        Private _SelectedColor As Color = Color.Red
        Public Event SelectedColorChanged As EventHandler(Of ColorEventArgs)
        Public Property SelectedRect As Rectangle
        Public Property Splitter As Boolean = True
        Public Property VisibleNoColor As Boolean = True
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Strings As New ColorButtonStrings

        Public Property SelectedColor As Color
            Get
                Return _SelectedColor
            End Get
            Set(value As Color)
                If value = _SelectedColor Then Return
                _SelectedColor = value
                Invalidate()
                RaiseEvent SelectedColorChanged(Me, New ColorEventArgs(value))
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Using dlg As New ColorDialog With {.Color = _SelectedColor}
                If dlg.ShowDialog(Me) = DialogResult.OK Then SelectedColor = dlg.Color
            End Using
        End Sub

        Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            Using b As New SolidBrush(_SelectedColor)
                pevent.Graphics.FillRectangle(b, 3, Height - 6, Math.Max(0, Width - 6), 3)
            End Using
        End Sub
    End Class

    Public Class KryptonMaskedTextBox
        Inherits MaskedTextBox
    End Class

    Partial Public Class KryptonListBox
        Public Property BackStyle As PaletteBackStyle = PaletteBackStyle.InputControlFormList
    End Class

    ''' <summary>A thin divider bar between docked panels; style settings are stored only.</summary>
    Partial Public Class KryptonSeparator
        Inherits Splitter
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
        Public Property SeparatorStyle As SeparatorStyle = SeparatorStyle.LowProfile
        Public Property DrawMoveIndicator As Boolean = True
        Public Property Orientation As Orientation
            Get
                Return If(Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom, Orientation.Horizontal, Orientation.Vertical)
            End Get
            Set(value As Orientation)
                If value = Orientation.Horizontal AndAlso (Dock = DockStyle.Left OrElse Dock = DockStyle.Right) Then Dock = DockStyle.Top
                If value = Orientation.Vertical AndAlso (Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom) Then Dock = DockStyle.Left
            End Set
        End Property
    End Class

    Partial Public Class KryptonSplitterPanel
        Private _AsPanel As KryptonPanel
        ''' <summary>Designer code casts a split side to KryptonPanel to set its look; the look is kept on one panel per side.</summary>
        Public Shared Widening Operator CType(p As KryptonSplitterPanel) As KryptonPanel
            If p._AsPanel Is Nothing Then p._AsPanel = New KryptonPanel With {.PanelBackStyle = p.PanelBackStyle}
            Return p._AsPanel
        End Operator
    End Class

    ''' <summary>A date picker with Krypton looks.</summary>
    Public Class KryptonDateTimePicker
        Inherits DateTimePicker
    End Class

End Namespace
