' Stand-in for DevExpress WinForms, written from this repository's callers (part 014); not the vendor's code.
Namespace DevExpress.XtraLayout

    Partial Public Class OptionsCustomizationFormLayout
        ''' <summary>Where the designer last placed the customization form; kept as set.</summary>
        Public Property DesignTimeCustomizationFormPositionAndSize As System.Nullable(Of System.Drawing.Rectangle)
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemCheckEdit
        ''' <summary>Check edits with the same index above -1 act as one radio group; kept as set.</summary>
        Public Property RadioGroupIndex As Integer = -1
    End Class

End Namespace

Namespace DevExpress.Utils.Taskbar.Core

    Public Enum TaskbarButtonProgressMode
        NoProgress = 0
        Indeterminate = 1
        Normal = 2
        [Error] = 4
        Paused = 8
    End Enum

End Namespace

Namespace DevExpress.Utils.Taskbar

    ''' <summary>The progress shown on the taskbar button of ParentControl's window; kept as set (no Windows taskbar here).</summary>
    Public Class TaskbarAssistant
        Inherits System.ComponentModel.Component
        Public Property ParentControl As System.Windows.Forms.Control
        Public Property ProgressMode As Core.TaskbarButtonProgressMode = Core.TaskbarButtonProgressMode.NoProgress
        Public Property ProgressMaximumValue As Integer = 100
        Public Property ProgressCurrentValue As Integer
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Mask

    ''' <summary>Mask settings by name, as the editors' designer code sets them.</summary>
    Public Class MaskSettings
        Private ReadOnly _Werte As New Dictionary(Of String, Object)

        Public Sub [Set](Name As String, Value As Object)
            _Werte(Name) = Value
        End Sub

        Public Function [Get](Name As String) As Object
            Dim Wert As Object = Nothing
            _Werte.TryGetValue(Name, Wert)
            Return Wert
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemSpinEdit
        Public ReadOnly Property MaskSettings As New DevExpress.XtraEditors.Mask.MaskSettings
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Partial Public Class CheckedListBoxItem
        Private _CheckState As System.Windows.Forms.CheckState
        Friend Owner As System.Windows.Forms.Control

        Public Sub New(Value As Object, Description As String, CheckState As System.Windows.Forms.CheckState)
            Me.Value = Value
            Me.Description = Description
            _CheckState = CheckState
        End Sub

        Public Property Value As Object
        Public Property Description As String

        Public Property CheckState As System.Windows.Forms.CheckState
            Get
                Return _CheckState
            End Get
            Set(value As System.Windows.Forms.CheckState)
                Dim Old = _CheckState : _CheckState = value
                Owner?.Invalidate() : TryCast(Owner, CheckedListBoxControl)?.RaiseItemCheck(CType(Owner, CheckedListBoxControl).Items.IndexOf(Me), value, Old)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return If(Description, If(Value, "").ToString)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>List box whose CheckedListBoxItem entries carry their own check box; a click on the box toggles it.</summary>
    Partial Public Class CheckedListBoxControl
        Inherits System.Windows.Forms.ListBox

        Public Sub New()
            DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        End Sub

        Public Property StyleController As Object

        Protected Overrides Sub OnDrawItem(e As System.Windows.Forms.DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Dim oItem As Controls.CheckedListBoxItem = TryCast(Items(e.Index), Controls.CheckedListBoxItem)
                Dim nBox As Integer = e.Bounds.Height - 2
                If oItem IsNot Nothing Then
                    oItem.Owner = Me
                    System.Windows.Forms.ControlPaint.DrawCheckBox(e.Graphics, e.Bounds.X + 1, e.Bounds.Y + 1, nBox, nBox,
                        If(oItem.CheckState = System.Windows.Forms.CheckState.Checked, System.Windows.Forms.ButtonState.Checked, System.Windows.Forms.ButtonState.Normal))
                End If
                System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Items(e.Index).ToString, e.Font, New System.Drawing.Point(e.Bounds.X + nBox + 4, e.Bounds.Y), e.ForeColor)
            End If
            e.DrawFocusRectangle()
        End Sub

        Protected Overrides Sub OnMouseClick(e As System.Windows.Forms.MouseEventArgs)
            Dim nIndex As Integer = IndexFromPoint(e.Location)
            If nIndex >= 0 AndAlso (e.X < ItemHeight OrElse CheckOnClick) Then
                Dim oItem As Controls.CheckedListBoxItem = TryCast(Items(nIndex), Controls.CheckedListBoxItem)
                If oItem IsNot Nothing Then oItem.CheckState = If(oItem.CheckState = System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked, System.Windows.Forms.CheckState.Checked)
                Invalidate()
            End If
            MyBase.OnMouseClick(e)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    ''' <summary>A month calendar; picking a day (click or Enter) commits it.</summary>
    Public Class CalendarControl
        Inherits System.Windows.Forms.MonthCalendar

        Public Event DateTimeCommit As EventHandler

        Public Sub New()
            MaxSelectionCount = 1
        End Sub

        Public Property DateTime As Date
            Get
                Return SelectionStart
            End Get
            Set(value As Date)
                SetDate(value)
            End Set
        End Property

        Public Property MinValue As Date
            Get
                Return MinDate
            End Get
            Set(value As Date)
                MinDate = value
            End Set
        End Property

        Public Property MaxValue As Date
            Get
                Return MaxDate
            End Get
            Set(value As Date)
                MaxDate = value
            End Set
        End Property

        Public Property ShowFooter As Boolean
            Get
                Return ShowToday
            End Get
            Set(value As Boolean)
                ShowToday = value
            End Set
        End Property

        Public ReadOnly Property CalcBestSize As System.Drawing.Size
            Get
                Return SingleMonthSize
            End Get
        End Property

        Protected Overrides Sub OnDateSelected(e As System.Windows.Forms.DateRangeEventArgs)
            MyBase.OnDateSelected(e)
            RaiseEvent DateTimeCommit(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function IsInputKey(keyData As System.Windows.Forms.Keys) As Boolean
            Return keyData = System.Windows.Forms.Keys.Enter OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then RaiseEvent DateTimeCommit(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils

    Public Enum ContextItemVisibility
        Auto = 0
        Visible = 1
        Hidden = 2
    End Enum

    Partial Public Class ToolTipItem
        Public ReadOnly Property ImageOptions As New ImageOptions
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property LeftIndent As Integer
    End Class

    Public Class ToolTipTitleItem
        Inherits ToolTipItem
        Public Sub New()
            IsTitle = True
        End Sub
    End Class

    Public Class ToolTipSeparatorItem
        Inherits ToolTipItem
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Partial Public Class ListBoxControl
        Public Property StyleController As Object

        Public Sub SelectAll()
            If SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple OrElse SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended Then
                For i As Integer = 0 To Items.Count - 1
                    SetSelected(i, True)
                Next
            End If
        End Sub

        Public Sub UnSelectAll()
            ClearSelected()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    ''' <summary>An entry of an ImageListBoxControl: its value is the shown text, ImageIndex its picture in the list's ImageList.</summary>
    Public Class ImageListBoxItem
        Public Sub New()
        End Sub
        Public Sub New(value As Object, imageIndex As Integer)
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
        Public Property Value As Object
        Public Property ImageIndex As Integer = -1
        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>List box whose items show the picture of their ImageIndex before the text.</summary>
    Public Class ImageListBoxControl
        Inherits ListBoxControl
        Implements System.ComponentModel.ISupportInitialize

        Public Property ImageList As Object

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub, so items and images set during designer
        ''' initialization are not held back until EndInit. In DevExpress, BeginInit suspends the
        ''' list box's updates and EndInit resumes them.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            If e.Index < 0 OrElse e.Index >= Items.Count Then Return
            e.DrawBackground()
            Dim textBounds As Rectangle = e.Bounds
            Dim item = TryCast(Items(e.Index), Controls.ImageListBoxItem)
            Dim images = TryCast(ImageList, ImageList)
            If item IsNot Nothing AndAlso images IsNot Nothing AndAlso item.ImageIndex >= 0 AndAlso item.ImageIndex < images.Images.Count Then
                e.Graphics.DrawImage(images.Images(item.ImageIndex), e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Height - images.ImageSize.Height) \ 2, images.ImageSize.Width, images.ImageSize.Height)
                textBounds = New Rectangle(e.Bounds.Left + images.ImageSize.Width + 6, e.Bounds.Top, e.Bounds.Width - images.ImageSize.Width - 6, e.Bounds.Height)
            End If
            TextRenderer.DrawText(e.Graphics, GetItemText(e.Index), e.Font, textBounds, e.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            e.DrawFocusRectangle()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Partial Public Class GridColumn
        ''' <summary>Widest the column may be made; 0 means no limit.</summary>
        Public Property MaxWidth As Integer
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>A progress bar that runs without a position (WinForms marquee style).</summary>
    Public Class MarqueeProgressBarControl
        Inherits ProgressBarControl

        Public Sub New()
            Properties.Bar.Style = ProgressBarStyle.Marquee
        End Sub
    End Class

End Namespace
