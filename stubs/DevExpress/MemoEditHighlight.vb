' Stand-in for DevExpress (memo edit text highlighting), written from this repository's callers (part 010); not the vendor's code.
' UpdateTextHighlight raises CustomHighlightText once per line; the ranges the handler marks are kept in
' MemoEdit.HighlightBlocks (start within the whole text, length, colours, painter). The plain text box does
' not paint them in colour.

Namespace DevExpress.XtraEditors

    Partial Public Class TextEdit

        ''' <summary>A part of the text with its own colours (and optionally its own painter).</summary>
        Partial Public Class Block
            Public Property Text As String = ""
            Public Property StartIndex As Integer
            Public Property Length As Integer
            Public Property ForeColor As Color = Color.Empty
            Public Property BackColor As Color = Color.Empty
            Public Property Painter As TextEditBlockPainter
            Public Property Segments As BlockSegment()
        End Class

        ''' <summary>One piece of a block on one line, with the place it takes on screen.</summary>
        Partial Public Class BlockSegment
            Public Property StartIndex As Integer
            Public Property Length As Integer
            Public Property TextBounds As Rectangle
        End Class

        ''' <summary>Draws a block; a painter returns True when it drew the block itself.</summary>
        Partial Public MustInherit Class TextEditBlockPainter
            Public Property Graphics As Graphics

            Public Overridable Function DrawForeground(block As Block) As Boolean
                Return False
            End Function

            Protected Sub DrawString(text As String, font As Font, bounds As Rectangle, color As Color)
                If Graphics Is Nothing OrElse String.IsNullOrEmpty(text) Then Return
                TextRenderer.DrawText(Graphics, text, font, bounds, color, TextFormatFlags.NoPadding Or TextFormatFlags.Left)
            End Sub
        End Class

    End Class

    Public Delegate Sub TextEditCustomHighlightTextEventHandler(sender As Object, e As TextEditCustomHighlightTextEventArgs)

    ''' <summary>One line of the text; HighlightRange marks a range of it (line-relative).</summary>
    Public Class TextEditCustomHighlightTextEventArgs
        Inherits EventArgs

        Friend ReadOnly Bloecke As New List(Of TextEdit.Block)

        Public Sub New(text As String, lineIndex As Integer, textPosition As Integer)
            Me.Text = text
            Me.LineIndex = lineIndex
            Me.TextPosition = textPosition
        End Sub

        Public ReadOnly Property Text As String
        Public ReadOnly Property LineIndex As Integer
        Public ReadOnly Property TextPosition As Integer

        Public Sub HighlightRange(start As Integer, length As Integer, foreColor As Color)
            HighlightRange(start, length, Sub(b) b.ForeColor = foreColor)
        End Sub

        Public Sub HighlightRange(start As Integer, length As Integer, foreColor As Color, backColor As Color)
            HighlightRange(start, length, Sub(b)
                                              b.ForeColor = foreColor
                                              b.BackColor = backColor
                                          End Sub)
        End Sub

        Public Sub HighlightRange(start As Integer, length As Integer, setup As Action(Of TextEdit.Block))
            If start < 0 OrElse length <= 0 OrElse start >= Text.Length Then Return
            length = Math.Min(length, Text.Length - start)
            Dim b As New TextEdit.Block With {.StartIndex = TextPosition + start, .Length = length, .Text = Text.Substring(start, length)}
            b.Segments = {New TextEdit.BlockSegment With {.StartIndex = b.StartIndex, .Length = length}}
            If setup IsNot Nothing Then setup(b)
            Bloecke.Add(b)
        End Sub
    End Class

    Partial Public Class MemoEdit
        Private ReadOnly _Bloecke As New List(Of TextEdit.Block)

        ''' <summary>The ranges marked by the last UpdateTextHighlight.</summary>
        Public ReadOnly Property HighlightBlocks As IList(Of TextEdit.Block)
            Get
                Return _Bloecke.AsReadOnly()
            End Get
        End Property

        ''' <summary>Asks the CustomHighlightText handlers again, line by line.</summary>
        Public Sub UpdateTextHighlight()
            _Bloecke.Clear()
            If Properties.UseAdvancedMode = DevExpress.Utils.DefaultBoolean.False Then Return
            Dim t = If(Text, "")
            Dim pos = 0
            Dim zeile = 0
            While pos <= t.Length
                Dim ende = t.IndexOfAny({ControlChars.Cr, ControlChars.Lf}, pos)
                If ende < 0 Then ende = t.Length
                Dim e As New TextEditCustomHighlightTextEventArgs(t.Substring(pos, ende - pos), zeile, pos)
                Properties.RaiseCustomHighlightText(Me, e)
                _Bloecke.AddRange(e.Bloecke)
                If ende >= t.Length Then Exit While
                pos = ende + If(t(ende) = ControlChars.Cr AndAlso ende + 1 < t.Length AndAlso t(ende + 1) = ControlChars.Lf, 2, 1)
                zeile += 1
            End While
        End Sub

        Public Property SelectedText As String
            Get
                Dim tb = TryCast(Inner, TextBoxBase)
                Return If(tb Is Nothing, "", tb.SelectedText)
            End Get
            Set(value As String)
                Dim tb = TryCast(Inner, TextBoxBase)
                If tb IsNot Nothing Then tb.SelectedText = value
            End Set
        End Property

        ''' <summary>Where the character at the index stands, in the editor's coordinates.</summary>
        Public Function GetPositionFromCharIndex(index As Integer) As Point
            Dim tb = TryCast(Inner, TextBoxBase)
            If tb Is Nothing Then Return Point.Empty
            Dim p = tb.GetPositionFromCharIndex(Math.Max(0, Math.Min(index, Math.Max(0, tb.TextLength - 1))))
            Return New Point(p.X + Inner.Left, p.Y + Inner.Top)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemMemoEdit
        Public Property UseAdvancedMode As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public ReadOnly Property AdvancedModeOptions As New AdvancedModeOptions
        Public Event CustomHighlightText As DevExpress.XtraEditors.TextEditCustomHighlightTextEventHandler

        Friend Sub RaiseCustomHighlightText(sender As Object, e As DevExpress.XtraEditors.TextEditCustomHighlightTextEventArgs)
            RaiseEvent CustomHighlightText(sender, e)
        End Sub

        Public Property AcceptsReturn As Boolean
            Get
                Dim tb = TryCast(OwnerControl, TextBox)
                Return tb Is Nothing OrElse tb.AcceptsReturn
            End Get
            Set(value As Boolean)
                Dim tb = TryCast(OwnerControl, TextBox)
                If tb IsNot Nothing Then tb.AcceptsReturn = value
            End Set
        End Property
    End Class

    Partial Public Class AdvancedModeOptions
        ''' <summary>
        ''' In this stub the setting is only stored and nothing is painted with DirectX, unlike
        ''' DevExpress, where enabling it makes the advanced-mode editor render through DirectX.
        ''' </summary>
        Public Property UseDirectXPaint As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    End Class

End Namespace
