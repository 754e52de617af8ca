' Stand-in for DevExpress WinForms (progress bar, picture and radio editors, separator, tooltip controller, bar manager), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace DevExpress.Utils.Controls

    ''' <summary>A control that tells a layout its size limits.</summary>
    Public Interface IXtraResizableControl
        ReadOnly Property MinSize As Size
        ReadOnly Property MaxSize As Size
        ReadOnly Property IsCaptionVisible As Boolean
        Event Changed As EventHandler
    End Interface

End Namespace

Namespace DevExpress.Utils

    Partial Public Class ToolTipItemCollection
        Public Function AddTitle(text As String) As ToolTipItem
            Dim item As New ToolTipItem With {.Text = If(text, ""), .IsTitle = True}
            Add(item)
            Return item
        End Function
    End Class

    Partial Public Class ToolTipItem
        Public Property IsTitle As Boolean
    End Class

    ''' <summary>Shows the tooltips of the controls that name it, through a WinForms ToolTip.</summary>
    Partial Public Class ToolTipController
        Inherits Component

        Private ReadOnly _Tip As New ToolTip

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub SetToolTip(control As Control, text As String)
            _Tip.SetToolTip(control, text)
        End Sub

        Public Function GetToolTip(control As Control) As String
            Return _Tip.GetToolTip(control)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _Tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItem
        Implements ISupportInitialize

        ''' <summary>
        ''' Both methods are empty in this stub, so property changes made between BeginInit and
        ''' EndInit take effect at once, whereas DevExpress holds back its change notifications
        ''' until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Friend Bar As ProgressBar

        Public Property Minimum As Integer
            Get
                Return Bar.Minimum
            End Get
            Set(value As Integer)
                Bar.Minimum = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return Bar.Maximum
            End Get
            Set(value As Integer)
                Bar.Maximum = value
            End Set
        End Property

        Public Property [Step] As Integer
            Get
                Return Bar.Step
            End Get
            Set(value As Integer)
                Bar.Step = value
            End Set
        End Property

        ''' <summary>
        ''' ShowTitle and PercentView are only stored here, and the WinForms ProgressBar shows no
        ''' text, whereas DevExpress draws the position or percentage on the bar when ShowTitle is
        ''' set.
        ''' </summary>
        Public Property ShowTitle As Boolean
        Public Property PercentView As Boolean = True
    End Class

    Partial Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem

        Friend Box As PictureBox
        Public Property ShowMenu As Boolean = True

        Private _SizeMode As DevExpress.XtraEditors.Controls.PictureSizeMode
        Public Property SizeMode As DevExpress.XtraEditors.Controls.PictureSizeMode
            Get
                ' Once a box is attached, the getter reads back the box's mode, so Squeeze reads
                ' as Zoom and StretchHorizontal or StretchVertical as Stretch; DevExpress returns
                ' the mode that was set, which this stub does only while no box is attached.
                If Box Is Nothing Then Return _SizeMode
                Select Case Box.SizeMode
                    Case PictureBoxSizeMode.Zoom : Return DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
                    Case PictureBoxSizeMode.StretchImage : Return DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
                    Case Else : Return DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
                End Select
            End Get
            Set(value As DevExpress.XtraEditors.Controls.PictureSizeMode)
                _SizeMode = value
                If Box Is Nothing Then Return
                Select Case value
                    ' Squeeze is drawn as Zoom here, so small pictures are enlarged as well,
                    ' whereas DevExpress shows them at actual size and only shrinks pictures
                    ' larger than the editor.
                    Case DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom, DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                        Box.SizeMode = PictureBoxSizeMode.Zoom
                    ' Both one-direction stretch modes stretch in both directions here, unlike
                    ' DevExpress, where StretchHorizontal and StretchVertical stretch along one
                    ' axis only.
                    Case DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch, DevExpress.XtraEditors.Controls.PictureSizeMode.StretchHorizontal, DevExpress.XtraEditors.Controls.PictureSizeMode.StretchVertical
                        Box.SizeMode = PictureBoxSizeMode.StretchImage
                    Case Else
                        Box.SizeMode = PictureBoxSizeMode.Normal
                End Select
            End Set
        End Property
    End Class

    Partial Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem

        Friend Owner As DevExpress.XtraEditors.RadioGroup
        Public ReadOnly Property Items As New DevExpress.XtraEditors.Controls.RadioGroupItemCollection

        Private _Columns As Integer
        Public Property Columns As Integer
            Get
                Return _Columns
            End Get
            Set(value As Integer)
                _Columns = value
                If Owner IsNot Nothing Then Owner.Rebuild()
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum PictureSizeMode
        Clip
        Stretch
        Zoom
        StretchHorizontal
        StretchVertical
        Squeeze
    End Enum

    Partial Public Class RadioGroupItem
        Public Sub New()
        End Sub

        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Property Value As Object
        Public Property Description As String = ""
        Public Property Enabled As Boolean = True
        Public Property Tag As Object
    End Class

    Partial Public Class RadioGroupItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadioGroupItem)

        Friend Event ListChanged As EventHandler

        Public Sub AddRange(items As RadioGroupItem())
            For Each it In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RadioGroupItem)
            MyBase.InsertItem(index, item)
            RaiseEvent ListChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent ListChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent ListChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>Progress bar: Position and PerformStep go to a WinForms ProgressBar.</summary>
    Partial Public Class ProgressBarControl
        Inherits BaseControl

        Private ReadOnly _Bar As New ProgressBar With {.Dock = DockStyle.Fill}
        Public ReadOnly Property Properties As New Repository.RepositoryItemProgressBar

        Public Sub New()
            Properties.Bar = _Bar
            Properties.OwnerControl = _Bar
            Controls.Add(_Bar)
        End Sub

        Public Property Position As Integer
            Get
                Return _Bar.Value
            End Get
            Set(value As Integer)
                _Bar.Value = Math.Max(_Bar.Minimum, Math.Min(_Bar.Maximum, value))
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Position
            End Get
            Set(value As Object)
                Position = If(value Is Nothing OrElse IsDBNull(value), 0, CInt(value))
            End Set
        End Property

        Public Sub PerformStep()
            _Bar.PerformStep()
        End Sub

        Public Sub Increment(value As Integer)
            _Bar.Increment(value)
        End Sub
    End Class

    ''' <summary>Picture editor: shows Image (EditValue) in a WinForms PictureBox.</summary>
    Partial Public Class PictureEdit
        Inherits BaseControl

        Private ReadOnly _Box As New PictureBox With {.Dock = DockStyle.Fill}
        Public ReadOnly Property Properties As New Repository.RepositoryItemPictureEdit

        Public Sub New()
            Properties.Box = _Box
            Properties.OwnerControl = _Box
            Controls.Add(_Box)
            AddHandler _Box.Click, Sub(o, e) OnClick(e)
            AddHandler _Box.DoubleClick, Sub(o, e) OnDoubleClick(e)
        End Sub

        Public Event EditValueChanged As EventHandler

        Public Property Image As Image
            Get
                Return _Box.Image
            End Get
            Set(value As Image)
                If _Box.Image Is value Then Return
                _Box.Image = value
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return _Box.Image
            End Get
            Set(value As Object)
                Dim bytes = TryCast(value, Byte())
                If bytes IsNot Nothing Then
                    Image = Image.FromStream(New IO.MemoryStream(bytes))
                Else
                    Image = TryCast(value, Image)
                End If
            End Set
        End Property
    End Class

    ''' <summary>Option group: one WinForms RadioButton per item, laid out in Properties.Columns columns; EditValue is the chosen item's Value.</summary>
    Partial Public Class RadioGroup
        Inherits BaseControl

        Public ReadOnly Property Properties As New Repository.RepositoryItemRadioGroup
        Private _SelectedIndex As Integer = -1
        Public Event SelectedIndexChanged As EventHandler
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Properties.Owner = Me
            AddHandler Properties.Items.ListChanged, Sub() Rebuild()
        End Sub

        Friend Sub Rebuild()
            Controls.Clear()
            Dim n = Properties.Items.Count
            If n = 0 Then Return
            Dim cols = Math.Max(1, Properties.Columns)
            Dim rows = CInt(Math.Ceiling(n / cols))
            Dim w = Math.Max(1, ClientSize.Width \ cols), h = Math.Max(1, ClientSize.Height \ rows)
            For i = 0 To n - 1
                Dim idx = i
                Dim rb As New RadioButton With {.Text = Properties.Items(i).Description, .Enabled = Properties.Items(i).Enabled, .Checked = (i = _SelectedIndex),
                                                .Bounds = New Rectangle((i Mod cols) * w, (i \ cols) * h, w, h)}
                AddHandler rb.CheckedChanged, Sub(o, e)
                                                  If DirectCast(o, RadioButton).Checked Then SelectedIndex = idx
                                              End Sub
                Controls.Add(rb)
            Next
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            Rebuild()
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return _SelectedIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Properties.Items.Count Then value = -1
                If _SelectedIndex = value Then Return
                _SelectedIndex = value
                For i = 0 To Controls.Count - 1
                    DirectCast(Controls(i), RadioButton).Checked = (i = value)
                Next
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return If(_SelectedIndex < 0, Nothing, Properties.Items(_SelectedIndex).Value)
            End Get
            Set(value As Object)
                Dim i = -1
                For k = 0 To Properties.Items.Count - 1
                    If Equals(Properties.Items(k).Value, value) Then i = k : Exit For
                Next
                SelectedIndex = i
            End Set
        End Property
    End Class

    ''' <summary>A horizontal (or vertical) line.</summary>
    Partial Public Class SeparatorControl
        Inherits Control

        Public Property LineThickness As Integer = 1
        Public Property LineColor As Color = SystemColors.ControlDark
        Public Property LineOrientation As Orientation = Orientation.Horizontal

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using p As New Pen(LineColor, Math.Max(1, LineThickness))
                If LineOrientation = Orientation.Horizontal Then
                    Dim y = Padding.Top + (ClientSize.Height - Padding.Vertical) \ 2
                    e.Graphics.DrawLine(p, Padding.Left, y, ClientSize.Width - Padding.Right, y)
                Else
                    Dim x = Padding.Left + (ClientSize.Width - Padding.Horizontal) \ 2
                    e.Graphics.DrawLine(p, x, Padding.Top, x, ClientSize.Height - Padding.Bottom)
                End If
            End Using
        End Sub
    End Class

    Partial Public Class SimpleButton
        Public Property ToolTipController As DevExpress.Utils.ToolTipController
        Private _SuperTip As DevExpress.Utils.SuperToolTip
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
            Get
                Return _SuperTip
            End Get
            Set(value As DevExpress.Utils.SuperToolTip)
                _SuperTip = value
                ' Without a ToolTipController the super tip is only stored and never shown,
                ' whereas DevExpress falls back to its default controller; with one, only the
                ' object's ToString text appears, as a plain WinForms tooltip.
                If ToolTipController IsNot Nothing Then ToolTipController.SetToolTip(Me, If(value Is Nothing, "", value.ToString()))
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraBars

    ''' <summary>Menu and toolbar manager of a form (settings kept; menus show as WinForms menus).</summary>
    Partial Public Class BarManager
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Form As Control
        Public Property ShowScreenTipsInMenus As Boolean
        Public Property ShowScreenTipsInToolbars As Boolean = True
    End Class

End Namespace
