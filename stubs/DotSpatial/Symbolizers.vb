' Stand-in for DotSpatial.Symbology (point, line and polygon symbolizers), written from this repository's callers.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace DotSpatial.Symbology

    Public Enum PointShape
        Undefined
        Ellipse
        Rectangle
        Diamond
        Triangle
        Star
        Hexagon
        Pentagon
    End Enum

    Public Class Position2D
        Public Property X As Double
        Public Property Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
    End Class

    Public Class Size2D
        Public Property Width As Double
        Public Property Height As Double
        Public Sub New(width As Double, height As Double)
            Me.Width = width : Me.Height = height
        End Sub
    End Class

    Public Interface ISymbol
        Property Size As Size2D
    End Interface

    ''' <summary>A plain shape of one colour, with an optional outline.</summary>
    Public Class SimpleSymbol
        Implements ISymbol, System.ICloneable
        Public Property Color As Color
        Public Property PointShape As PointShape
        Public Property Size As Size2D Implements ISymbol.Size
        Public Property UseOutline As Boolean
        Public Property OutlineColor As Color
        Public Property OutlineWidth As Double
        Public Property Offset As New Position2D(0, 0)
        Public Sub New()
            Me.New(Color.Black, PointShape.Ellipse, 4)
        End Sub
        Public Sub New(color As Color, shape As PointShape, size As Double)
            Me.Color = color : PointShape = shape : Me.Size = New Size2D(size, size)
        End Sub
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    ''' <summary>What point, line and polygon symbolizers share: copying settings from one another.</summary>
    Public MustInherit Class FeatureSymbolizer
        Implements IDescriptor

        ''' <summary>The colour a plain renderer draws features of this symbolizer with.</summary>
        Public MustOverride ReadOnly Property DrawColor As Color

        Public Overridable Sub CopyProperties(Other As Object) Implements ICopyProperties.CopyProperties
            If Other Is Nothing OrElse Not Me.GetType().IsInstanceOfType(Other) Then Return
            For Each p In Me.GetType().GetProperties()
                If Not p.CanRead OrElse p.GetIndexParameters().Length > 0 Then Continue For
                If p.CanWrite Then
                    Dim v = p.GetValue(Other)
                    Dim c = TryCast(v, System.ICloneable)
                    p.SetValue(Me, If(c Is Nothing OrElse TypeOf v Is String, v, c.Clone()))
                ElseIf TypeOf p.GetValue(Me) Is IList Then
                    Dim target = CType(p.GetValue(Me), IList)
                    target.Clear()
                    For Each item In CType(p.GetValue(Other), IList)
                        target.Add(If(TypeOf item Is System.ICloneable, CType(item, System.ICloneable).Clone(), item))
                    Next
                End If
            Next
        End Sub

        Public Function Matches(Other As IMatchable, ByRef MismatchedProperties As List(Of String)) As Boolean Implements IMatchable.Matches
            MismatchedProperties = New List(Of String)
            If Other Is Nothing OrElse Other.GetType() IsNot Me.GetType() Then MismatchedProperties.Add("Type") : Return False
            For Each p In Me.GetType().GetProperties()
                If p.CanRead AndAlso p.GetIndexParameters().Length = 0 AndAlso Not Object.Equals(p.GetValue(Me), p.GetValue(Other)) Then MismatchedProperties.Add(p.Name)
            Next
            Return MismatchedProperties.Count = 0
        End Function

        ''' <summary>
        ''' Randomize does nothing in this stub, whereas DotSpatial's descriptors fill their
        ''' properties with random values drawn from the given generator.
        ''' </summary>
        Public Sub Randomize(generator As Random) Implements IRandomizable.Randomize
        End Sub

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    Public Class PointSymbolizer
        Inherits FeatureSymbolizer
        Public Overrides ReadOnly Property DrawColor As Color
            Get
                Dim s = TryCast(Symbols.FirstOrDefault(), SimpleSymbol)
                Return If(s Is Nothing, Color.Black, s.Color)
            End Get
        End Property
        Public ReadOnly Property Symbols As New List(Of ISymbol)
        Public Sub New()
            Me.New(Color.Black, PointShape.Ellipse, 4)
        End Sub
        Public Sub New(color As Color, shape As PointShape, size As Double)
            Symbols.Add(New SimpleSymbol(color, shape, size))
        End Sub
        Public Sub SetFillColor(color As Color)
            For Each s In Symbols.OfType(Of SimpleSymbol)()
                s.Color = color
            Next
        End Sub
    End Class

    Public Class LineSymbolizer
        Inherits FeatureSymbolizer
        Public Overrides ReadOnly Property DrawColor As Color
            Get
                Return Color
            End Get
        End Property
        Public Property Color As Color
        Public Property BorderColor As Color
        Public Property Width As Double
        Public Property DashStyle As DashStyle
        Public Property DashCap As DashCap
        Public Sub New(color As Color, borderColor As Color, width As Double, dashStyle As DashStyle, dashCap As DashCap)
            Me.Color = color : Me.BorderColor = borderColor : Me.Width = width : Me.DashStyle = dashStyle : Me.DashCap = dashCap
        End Sub
        Public Sub New(color As Color, width As Double)
            Me.New(color, color, width, DashStyle.Solid, DashCap.Round)
        End Sub
        Public Sub New()
            Me.New(Color.Black, 1)
        End Sub
        Public Function GetWidth() As Double
            Return Width
        End Function
        Public Sub SetOutline(color As Color, width As Double)
            Me.Color = color : BorderColor = color : Me.Width = width
        End Sub
    End Class

    Public Class Pattern
        Public Property Outline As LineSymbolizer
    End Class

    Public Class HatchPattern
        Inherits Pattern
        Public Property HatchStyle As HatchStyle
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Sub New(hatchStyle As HatchStyle, foreColor As Color, backColor As Color)
            Me.HatchStyle = hatchStyle : Me.ForeColor = foreColor : Me.BackColor = backColor
        End Sub
    End Class

    Public Class PolygonSymbolizer
        Inherits FeatureSymbolizer
        Public Overrides ReadOnly Property DrawColor As Color
            Get
                Return If(FillColor.A = 0, OutlineSymbolizer.Color, FillColor)
            End Get
        End Property
        Public Property FillColor As Color
        Public ReadOnly Property Patterns As New List(Of Pattern)
        Public Property OutlineSymbolizer As LineSymbolizer
        Public Sub New(fillColor As Color, outlineColor As Color, outlineWidth As Double)
            ' This constructor leaves Patterns empty, whereas DotSpatial's PolygonSymbolizer
            ' constructor puts a SimplePattern holding the fill colour into it. Here the fill
            ' lives only in FillColor, and SetFillColor reaches no pattern unless a caller has
            ' added one.
            Me.FillColor = fillColor
            OutlineSymbolizer = New LineSymbolizer(outlineColor, outlineWidth)
        End Sub
        Public Sub New()
            Me.New(Color.LightGray, Color.Black, 1)
        End Sub
        Public Sub SetOutline(color As Color, width As Double)
            OutlineSymbolizer.SetOutline(color, width)
        End Sub
        Public Function GetOutlineWidth() As Double
            Return OutlineSymbolizer.Width
        End Function
        Public Sub SetFillColor(color As Color)
            FillColor = color
            For Each p In Patterns.OfType(Of SimplePattern)()
                p.SetFillColor(color)
            Next
        End Sub
    End Class

End Namespace
