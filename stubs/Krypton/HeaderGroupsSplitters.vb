' Stand-in for ComponentFactory.Krypton.Toolkit, written from this repository's callers (columns are the Windows Forms twins).
Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonDataGridViewTextBoxColumn
        Inherits DataGridViewTextBoxColumn
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A panel with a primary header on top, a secondary header at the bottom and a content Panel in between.</summary>
    Partial Public Class KryptonHeaderGroup
        Inherits System.Windows.Forms.Panel
        Private ReadOnly _HeaderPrimary As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font(Control.DefaultFont, FontStyle.Bold)}
        Private ReadOnly _HeaderSecondary As New Label With {.Dock = DockStyle.Bottom, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft}
        ''' <summary>The secondary header's description, on its right, as Krypton draws it.</summary>
        Private ReadOnly _DescriptionSecondary As New Label With {.Dock = DockStyle.Right, .AutoSize = True, .TextAlign = ContentAlignment.MiddleRight}
        Public ReadOnly Property Panel As New KryptonPanel With {.Dock = DockStyle.Fill}
        Public ReadOnly Property ValuesPrimary As LabelValues
        Public ReadOnly Property ValuesSecondary As LabelValues

        Public Sub New()
            ValuesPrimary = New LabelValues(_HeaderPrimary)
            ValuesSecondary = New LabelValues(_HeaderSecondary, _DescriptionSecondary)
            _HeaderSecondary.Controls.Add(_DescriptionSecondary)
            Controls.Add(Panel)
            Controls.Add(_HeaderSecondary)
            Controls.Add(_HeaderPrimary)
            _LaidOutSize = Size
        End Sub

        Private _LaidOutSize As Size

        ''' <summary>The content Panel grows and shrinks with the group at once, also while the designer code holds the
        ''' layout (Krypton lays out its panel itself), so fields anchored in it keep their designed distance to its edges.</summary>
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            Panel.Size = New Size(Math.Max(0, Panel.Width + Width - _LaidOutSize.Width), Math.Max(0, Panel.Height + Height - _LaidOutSize.Height))
            _LaidOutSize = Size
            MyBase.OnSizeChanged(e)
        End Sub

        Public Property HeaderVisiblePrimary As Boolean
            Get
                Return _HeaderPrimary.Visible
            End Get
            Set(value As Boolean)
                _HeaderPrimary.Visible = value
            End Set
        End Property

        Public Property HeaderVisibleSecondary As Boolean
            Get
                Return _HeaderSecondary.Visible
            End Get
            Set(value As Boolean)
                _HeaderSecondary.Visible = value
            End Set
        End Property
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A Windows Forms RichTextBox.</summary>
    Public Class KryptonRichTextBox
        Inherits System.Windows.Forms.RichTextBox
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>Check state of a button spec; the numbers match ButtonEnabled (True = checked), which ButtonSpecAny.Checked stores.</summary>
    Public Enum ButtonCheckState
        Checked = 0
        Unchecked = 1
    End Enum

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A button on a KryptonHeaderGroup's header; works like ButtonSpecAny.</summary>
    Public Class ButtonSpecHeaderGroup
        Inherits ButtonSpecAny
    End Class

    ''' <summary>Header buttons: each ButtonSpec becomes a small button on the right of the primary header and performs the spec's Click.</summary>
    Partial Public Class KryptonHeaderGroup
        Public ReadOnly Property ButtonSpecs As New ButtonSpecCollection
        Public Property AllowButtonSpecToolTips As Boolean
        Private ReadOnly _SpecTips As New ToolTip
        Private _SpecsShown As Boolean

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If _SpecsShown Then Return
            _SpecsShown = True
            ButtonSpecs.ShowOn(_HeaderPrimary, If(AllowButtonSpecToolTips, _SpecTips, Nothing))
        End Sub
    End Class

    ''' <summary>Each spec becomes a small button on the right of a header (a header group's primary header, a KryptonHeader) that performs the spec's Click.</summary>
    Partial Public Class ButtonSpecCollection
        Friend Sub ShowOn(host As Control, tips As ToolTip)
            For Each oSpec As ButtonSpecAny In Me
                Dim oSpecRef As ButtonSpecAny = oSpec
                Dim oButton As New Button With {.Dock = DockStyle.Right, .Width = 24, .FlatStyle = FlatStyle.Flat, .Image = oSpec.Image, .Text = If(oSpec.Image Is Nothing, oSpec.Text, ""), .Visible = oSpec.Visible, .Enabled = oSpec.Enabled <> ButtonEnabled.False}
                ' Kept with its thin flat border (the pictures are blank placeholders); the tooltip falls back on the title.
                If tips IsNot Nothing Then tips.SetToolTip(oButton, If(oSpec.ToolTipBody <> "", oSpec.ToolTipBody, oSpec.ToolTipTitle))
                AddHandler oButton.Click, Sub() If oSpecRef.Enabled <> ButtonEnabled.False Then oSpecRef.PerformClick()
                ' The drawn button follows later changes of the spec's Visible and Enabled.
                AddHandler oSpec.StateChanged, Sub()
                                                   oButton.Visible = oSpecRef.Visible
                                                   oButton.Enabled = oSpecRef.Enabled <> ButtonEnabled.False
                                               End Sub
                host.Controls.Add(oButton)
            Next
        End Sub
    End Class

    Partial Public Class KryptonHeader
        Private ReadOnly _SpecTips As New ToolTip
        Private _SpecsShown As Boolean

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If _SpecsShown Then Return
            _SpecsShown = True
            ButtonSpecs.ShowOn(Me, If(AllowButtonSpecToolTips, _SpecTips, Nothing))
        End Sub
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonHeaderGroup
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            ResumeLayout(True)
        End Sub
    End Class

    ''' <summary>A GroupBox whose caption is Text; the content goes into Panel.</summary>
    Partial Public Class KryptonGroupBox
        Inherits GroupBox
        Implements System.ComponentModel.ISupportInitialize
        Public ReadOnly Property Panel As New KryptonPanel With {.Dock = DockStyle.Fill}
        Public Property GroupBackStyle As PaletteBackStyle = PaletteBackStyle.ControlClient

        Public Sub New()
            Controls.Add(Panel)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            ResumeLayout(True)
        End Sub
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonSplitterPanel
        Implements System.ComponentModel.ISupportInitialize

        Private Sub BeginInitPanel() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _Panel.SuspendLayout()
        End Sub

        Private Sub EndInitPanel() Implements System.ComponentModel.ISupportInitialize.EndInit
            _Panel.ResumeLayout(True)
        End Sub
    End Class

    Partial Public Class KryptonSplitContainer
        Implements System.ComponentModel.ISupportInitialize

        Private Sub BeginInitSplit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            SuspendLayout()
            _InSplitterMoved = True ' between BeginInit and EndInit a set distance raises no SplitterMoved
        End Sub

        Private Sub EndInitSplit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _InSplitterMoved = False
            ResumeLayout(True)
        End Sub
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonHeader
        ''' <summary>Kept as set; the header's size follows its Dock and AutoSize.</summary>
        Public Property AutoSizeMode As AutoSizeMode = AutoSizeMode.GrowOnly
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Public Enum PaletteBorderStyle
        ButtonStandalone = 0
        ButtonForm = 1
        ControlClient = 2
        ControlLight = 3
        CustomFixedBorderDotted = 4
        FormFixed3D = 5
        GridBackgroundSheet = 6
        HeaderSecondary = 7
        InputControlStandalone = 8
        ListGroupCustom1 = 9
    End Enum

    Partial Public Class KryptonHeaderGroup
        ''' <summary>Kept as set; the group draws its border through the WinForms base.</summary>
        Public Property GroupBorderStyle As PaletteBorderStyle
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonSplitterPanel
        Public ReadOnly Property Height As Integer
            Get
                Return _Panel.Height
            End Get
        End Property
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonSplitContainer
        ''' <summary>A distance that does not fit the current size (e.g. one restored from the registry) is moved into the allowed range.</summary>
        Public Shadows Property SplitterDistance As Integer
            Get
                Return MyBase.SplitterDistance
            End Get
            Set(value As Integer)
                Dim size As Integer = If(Orientation = Orientation.Vertical, Width, Height)
                Dim max As Integer = size - Panel2MinSize - SplitterWidth
                If max < Panel1MinSize Then Return
                MyBase.SplitterDistance = Math.Max(Panel1MinSize, Math.Min(value, max))
            End Set
        End Property

        Private _InSplitterMoved As Boolean
        Private _SplitterMovedHooked As Boolean
        Private _SplitterMovedHandlers As SplitterEventHandler

        ''' <summary>Mono raises SplitterMoved on every set; a handler that sets the distance again is not called again from inside itself.</summary>
        Public Shadows Custom Event SplitterMoved As SplitterEventHandler
            AddHandler(value As SplitterEventHandler)
                If Not _SplitterMovedHooked Then AddHandler MyBase.SplitterMoved, AddressOf RaiseSplitterMovedOnce
                _SplitterMovedHooked = True
                _SplitterMovedHandlers = CType([Delegate].Combine(_SplitterMovedHandlers, value), SplitterEventHandler)
            End AddHandler
            RemoveHandler(value As SplitterEventHandler)
                _SplitterMovedHandlers = CType([Delegate].Remove(_SplitterMovedHandlers, value), SplitterEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As SplitterEventArgs)
                If _SplitterMovedHandlers IsNot Nothing Then _SplitterMovedHandlers(sender, e)
            End RaiseEvent
        End Event

        Private Sub RaiseSplitterMovedOnce(sender As Object, e As SplitterEventArgs)
            If _InSplitterMoved Then Return
            _InSplitterMoved = True
            Try
                RaiseEvent SplitterMoved(sender, e)
            Finally
                _InSplitterMoved = False
            End Try
        End Sub
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonDataGridView
        ''' <summary>Mono generates no column for picture (Byte()) data; such columns are added here at their place.</summary>
        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            MyBase.OnDataSourceChanged(e)
            Dim table As DataTable = TryCast(DataSource, DataTable)
            If table Is Nothing AndAlso TypeOf DataSource Is DataView Then table = CType(DataSource, DataView).Table
            If table Is Nothing OrElse Not AutoGenerateColumns Then Return
            For Each col As DataColumn In table.Columns
                If (col.DataType Is GetType(Byte()) OrElse GetType(Image).IsAssignableFrom(col.DataType)) AndAlso Not Columns.Contains(col.ColumnName) Then
                    Columns.Insert(Math.Min(col.Ordinal, Columns.Count), New DataGridViewImageColumn With {.Name = col.ColumnName, .DataPropertyName = col.ColumnName, .HeaderText = col.Caption})
                End If
            Next
        End Sub

        Private ReadOnly _Pictures As New Dictionary(Of Byte(), Image)

        ''' <summary>An image cell holding picture bytes (e.g. 014 frmProgress's log icons, PNG) shows their picture, as on
        ''' .NET; Mono's image cell throws while painting them (InvalidCastException).</summary>
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            Dim bytes = TryCast(e.Value, Byte())
            If bytes IsNot Nothing AndAlso e.ColumnIndex >= 0 AndAlso TypeOf Columns(e.ColumnIndex) Is DataGridViewImageColumn Then
                If Not _Pictures.ContainsKey(bytes) Then _Pictures(bytes) = Image.FromStream(New IO.MemoryStream(bytes))
                e.Value = _Pictures(bytes)
                e.FormattingApplied = True
            End If
            MyBase.OnCellFormatting(e)
        End Sub
    End Class

End Namespace
