' Holds the symbology for one category of a map layer, meaning the records whose column equals a
' given value. Each style setter raises MustRefresh only when it really changes the value, and
' IsRefreshed clears the flag again. Every read of the symbolizer properties builds a new
' DotSpatial polygon, line or point symbolizer from the current settings. FilterExpression gives
' the matching row filter. Line, fill and point colours start as random picks from a fixed
' palette.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsMapLayerCategorie

    Private _DataColumn As DataColumn = Nothing
    Private _FieldValue As String = ""

    Private _FillColor As Color = New Color
    Private _LineColor As Color = New Color
    Private _PointColor As Color = New Color

    Private _PointShape As DotSpatial.Symbology.PointShape = DotSpatial.Symbology.PointShape.Ellipse
    Private _LineWidth As Double = 0.5
    Private _PointSize As Integer = 10
    Private _FillPercentage As Integer = 100
    Private _IsFilled As Boolean = True
    Private _DashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
    Private _DashCap As Drawing2D.DashCap = Drawing2D.DashCap.Round

    ''' <summary>
    ''' Dirty flag. Only the style setters set it; construction and FieldValue leave it false.
    ''' </summary>
    Private _MustRefresh As Boolean = False

#Region " Properties "
    Public ReadOnly Property MustRefresh() As Boolean
        Get
            Return _MustRefresh
        End Get
    End Property
    Public ReadOnly Property FilterExpression() As String
        Get
            ' Numeric columns compare without quotes, e.g. [Nr] = 5, while other columns quote the
            ' value, e.g. [Typ] = 'A', with any quote in it doubled. Both branches read
            ' ColumnName, so a column must be set.
            If IsColumnNumeric(_DataColumn) Then
                Return "[" & _DataColumn.ColumnName & "] = " & _FieldValue
            Else
                Return "[" & _DataColumn.ColumnName & "] = '" & _FieldValue.Replace("'", "''") & "'"
            End If
        End Get
    End Property
    Public ReadOnly Property DataColumn() As DataColumn
        Get
            Return _DataColumn
        End Get
    End Property
    ''' <summary>
    ''' Changing the value alters FilterExpression but does not raise MustRefresh.
    ''' </summary>
    Public Property FieldValue() As String
        Get
            Return _FieldValue
        End Get
        Set(ByVal value As String)
            _FieldValue = value
        End Set
    End Property

    Public Property PointShape() As DotSpatial.Symbology.PointShape
        Get
            Return _PointShape
        End Get
        Set(ByVal value As DotSpatial.Symbology.PointShape)
            If value = _PointShape Then Exit Property
            _PointShape = value
            _MustRefresh = True
        End Set
    End Property

    Public Property PointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            If value = _PointSize Then Exit Property
            _PointSize = value
            _MustRefresh = True
        End Set
    End Property

    Public Property DashCap() As Drawing2D.DashCap
        Get
            Return _DashCap
        End Get
        Set(ByVal value As Drawing2D.DashCap)
            If value = _DashCap Then Exit Property
            _DashCap = value
            _MustRefresh = True
        End Set
    End Property

    Public Property DashStyle() As Drawing2D.DashStyle
        Get
            Return _DashStyle
        End Get
        Set(ByVal value As Drawing2D.DashStyle)
            If value = _DashStyle Then Exit Property
            _DashStyle = value
            _MustRefresh = True
        End Set
    End Property

    Public Property LineWidth() As Double
        Get
            Return _LineWidth
        End Get
        Set(ByVal value As Double)
            If value = _LineWidth Then Exit Property
            _LineWidth = value
            _MustRefresh = True
        End Set
    End Property

    Public Property FillColor() As Color
        Get
            Return _FillColor
        End Get
        Set(ByVal value As Color)
            ' Colours are compared by ARGB value, so replacing Color.Red with Color.FromArgb(255,
            ' 0, 0) counts as no change and raises no refresh.
            If value.ToArgb = _FillColor.ToArgb Then Exit Property
            _FillColor = value
            _MustRefresh = True
        End Set
    End Property
    Public Property FillPercentage() As Integer
        Get
            Return _FillPercentage
        End Get
        Set(ByVal value As Integer)
            ' The value is clamped before the change check, so setting 150 while the value is
            ' already 100 leaves MustRefresh untouched.
            If value < 0 Then value = 0
            If value > 100 Then value = 100
            If value = _FillPercentage Then Exit Property
            _FillPercentage = value
            _MustRefresh = True
        End Set
    End Property

    Public ReadOnly Property FillHatchStyle() As System.Drawing.Drawing2D.HatchStyle
        Get
            ' Bands round the percentage up to a GDI+ percent hatch, e.g. 22 gives Percent25 and
            ' 33 gives Percent40. Both 0 and 91–100 fall to Horizontal, but PolygonSymbolizer uses
            ' the hatch only for values from 1 to 99.
            Select Case _FillPercentage
                Case 0 : Return Drawing2D.HatchStyle.Horizontal
                Case Is < 6 : Return Drawing2D.HatchStyle.Percent05
                Case Is < 11 : Return Drawing2D.HatchStyle.Percent10
                Case Is < 21 : Return Drawing2D.HatchStyle.Percent20
                Case Is < 26 : Return Drawing2D.HatchStyle.Percent25
                Case Is < 31 : Return Drawing2D.HatchStyle.Percent30
                Case Is < 41 : Return Drawing2D.HatchStyle.Percent40
                Case Is < 51 : Return Drawing2D.HatchStyle.Percent50
                Case Is < 61 : Return Drawing2D.HatchStyle.Percent60
                Case Is < 71 : Return Drawing2D.HatchStyle.Percent70
                Case Is < 76 : Return Drawing2D.HatchStyle.Percent75
                Case Is < 81 : Return Drawing2D.HatchStyle.Percent80
                Case Is < 91 : Return Drawing2D.HatchStyle.Percent90
                Case Else : Return Drawing2D.HatchStyle.Horizontal
            End Select
        End Get
    End Property
    Public Property IsFilled() As Boolean
        Get
            Return _IsFilled
        End Get
        Set(ByVal value As Boolean)
            If value = _IsFilled Then Exit Property
            _IsFilled = value
            _MustRefresh = True
        End Set
    End Property

    Public Property LineColor() As Color
        Get
            Return _LineColor
        End Get
        Set(ByVal value As Color)
            If value.ToArgb = _LineColor.ToArgb Then Exit Property
            _LineColor = value
            _MustRefresh = True
        End Set
    End Property

    Public Property PointColor() As Color
        Get
            Return _PointColor
        End Get
        Set(ByVal value As Color)
            If value.ToArgb = _PointColor.ToArgb Then Exit Property
            _PointColor = value
            _MustRefresh = True
        End Set
    End Property

    Public ReadOnly Property PolygonSymbolizer() As DotSpatial.Symbology.PolygonSymbolizer
        Get
            Dim Ps As DotSpatial.Symbology.PolygonSymbolizer
            ' There are three cases. A filled 100 gives a solid FillColor interior. Unfilled or 0
            ' gives a transparent interior with only the outline. Anything else gives a
            ' transparent base with a FillColor hatch over it, e.g. 50 gives Percent50.
            If FillPercentage = 100 And IsFilled Then
                Ps = New DotSpatial.Symbology.PolygonSymbolizer(FillColor, LineColor, LineWidth)
            ElseIf Not IsFilled Or FillPercentage = 0 Then
                Ps = New DotSpatial.Symbology.PolygonSymbolizer(Color.Transparent, LineColor, LineWidth)
            Else
                Ps = New DotSpatial.Symbology.PolygonSymbolizer(Color.Transparent, LineColor, LineWidth)
                With Ps
                    .Patterns.Add(New DotSpatial.Symbology.HatchPattern(FillHatchStyle, FillColor, Color.Transparent))
                    .OutlineSymbolizer.SetOutline(LineColor, LineWidth)
                End With
            End If
            Return Ps
        End Get
    End Property
    Public ReadOnly Property LineSymbolizer() As DotSpatial.Symbology.LineSymbolizer
        Get
            ' LineColor is passed for both colour arguments, so the stroke shows one colour.
            Dim Ls As New DotSpatial.Symbology.LineSymbolizer(LineColor, LineColor, LineWidth, DashStyle, DashCap)
            Return Ls
        End Get
    End Property
    Public ReadOnly Property PointSymbolizer() As DotSpatial.Symbology.PointSymbolizer
        Get
            ' The constructor creates the symbol read from Symbols(0) below. The cast assumes it
            ' is a SimpleSymbol, and that symbol gets a black 1.0-wide outline and a (+1, -1)
            ' offset.
            Dim Ps As New DotSpatial.Symbology.PointSymbolizer(PointColor, PointShape, PointSize)
            With CType(Ps.Symbols(0), DotSpatial.Symbology.SimpleSymbol)
                .UseOutline = True
                .OutlineColor = Color.Black
                .OutlineWidth = 1.0
                .Offset = New DotSpatial.Symbology.Position2D(+1.0, -1.0)
            End With
            Return Ps
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Init runs first, so the random colours are assigned before the column and value are stored.
    ''' The column is not checked here, yet FilterExpression reads its ColumnName.
    ''' </summary>
    Public Sub New(ByVal oDataColumn As DataColumn, ByVal sFieldValue As String)
        Init()
        _DataColumn = oDataColumn
        _FieldValue = sFieldValue
    End Sub

    Private Sub Init()
        Dim Liste As New List(Of Color)
        Liste.Add(Color.Red)
        Liste.Add(Color.Blue)
        Liste.Add(Color.Green)
        Liste.Add(Color.Orange)
        Liste.Add(Color.OrangeRed)
        Liste.Add(Color.Olive)
        Liste.Add(Color.RosyBrown)
        Liste.Add(Color.Purple)
        Liste.Add(Color.MediumSpringGreen)
        Liste.Add(Color.SlateBlue)

        Dim Start As Integer
        Randomize()
        ' Rnd is in [0, 1), so Count * Rnd() + 1 floors to 1..10, and subtracting 1 gives an index
        ' 0..9. For example, Rnd 0.37 gives Int(4.7) = 4, which is index 3, Orange. Each pick is
        ' separate, so two colours can match.
        Start = CInt(Int((Liste.Count * Rnd()) + 1)) - 1
        _LineColor = Liste(Start)

        Randomize()
        Start = CInt(Int((Liste.Count * Rnd()) + 1)) - 1
        _FillColor = Liste(Start)

        Randomize()
        Start = CInt(Int((Liste.Count * Rnd()) + 1)) - 1
        _PointColor = Liste(Start)
    End Sub

    ''' <summary>
    ''' MustRefresh stays true until this is called, no matter how many setters changed values in
    ''' between.
    ''' </summary>
    Public Sub IsRefreshed()
        _MustRefresh = False
    End Sub

End Class
