' Stand-in for Microsoft.VisualBasic.PowerPacks (ShapeContainer, LineShape), written from this repository's callers (part 010); not the vendor's code.
Imports System.Collections.ObjectModel

Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>A shape drawn by its ShapeContainer.</summary>
    Partial Public MustInherit Class Shape
        Inherits System.ComponentModel.Component

        Public Property Name As String = ""
        Public Property Anchor As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left
        ''' <summary>
        ''' None of these properties, nor X1 to Y2 of LineShape, call Redraw when set, so a change
        ''' shows only at the container's next paint, whereas PowerPacks shapes repaint themselves
        ''' when they are changed.
        ''' </summary>
        Public Property BorderColor As Color = SystemColors.WindowText
        Public Property BorderWidth As Integer = 1
        Public Property BorderStyle As System.Drawing.Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Public Property Visible As Boolean = True

        Private _Parent As ShapeContainer
        Public Property Parent As ShapeContainer
            Get
                Return _Parent
            End Get
            Set(value As ShapeContainer)
                If _Parent Is value Then Return
                If _Parent IsNot Nothing Then _Parent.Shapes.Remove(Me)
                _Parent = value
                If value IsNot Nothing AndAlso Not value.Shapes.Contains(Me) Then value.Shapes.Add(Me)
            End Set
        End Property

        Protected Friend MustOverride Sub Draw(g As Graphics)
        Protected Friend MustOverride Sub ParentResized(dx As Integer, dy As Integer)

        Protected Sub Redraw()
            If _Parent IsNot Nothing Then _Parent.Invalidate()
        End Sub
    End Class

    ''' <summary>A straight line from (X1,Y1) to (X2,Y2); anchors stretch or move it when the container resizes.</summary>
    Partial Public Class LineShape
        Inherits Shape

        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer

        Public Sub New()
        End Sub

        Public Sub New(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
            Me.X1 = x1 : Me.Y1 = y1 : Me.X2 = x2 : Me.Y2 = y2
        End Sub

        Protected Friend Overrides Sub Draw(g As Graphics)
            If Not Visible Then Return
            Using p As New Pen(BorderColor, Math.Max(1, BorderWidth)) With {.DashStyle = BorderStyle}
                g.DrawLine(p, X1, Y1, X2, Y2)
            End Using
        End Sub

        Protected Friend Overrides Sub ParentResized(dx As Integer, dy As Integer)
            Dim l = Anchor.HasFlag(AnchorStyles.Left), r = Anchor.HasFlag(AnchorStyles.Right)
            Dim t = Anchor.HasFlag(AnchorStyles.Top), b = Anchor.HasFlag(AnchorStyles.Bottom)
            ' Left and right: the right-most end follows the edge; right only: the whole line moves.
            If l AndAlso r Then
                If X2 >= X1 Then X2 += dx Else X1 += dx
            ElseIf r Then
                X1 += dx : X2 += dx
            End If
            If t AndAlso b Then
                If Y2 >= Y1 Then Y2 += dy Else Y1 += dy
            ElseIf b Then
                Y1 += dy : Y2 += dy
            End If
        End Sub
    End Class

    ''' <summary>The shapes of one ShapeContainer.</summary>
    Partial Public Class ShapeCollection
        Inherits Collection(Of Shape)

        Private ReadOnly _Owner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            _Owner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = _Owner
            _Owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item = Me(index)
            MyBase.RemoveItem(index)
            If item.Parent Is _Owner Then item.Parent = Nothing
            _Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A control that draws its shapes; it sits behind the other controls of its parent.</summary>
    Partial Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes As ShapeCollection
        Private _LastSize As Size

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.Transparent
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            If _LastSize <> Size.Empty AndAlso _LastSize <> Size Then
                For Each s In Shapes
                    s.ParentResized(Width - _LastSize.Width, Height - _LastSize.Height)
                Next
            End If
            _LastSize = Size
            MyBase.OnSizeChanged(e)
        End Sub
    End Class

End Namespace
