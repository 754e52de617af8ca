' Models one grid cell as a quadrilateral given by four corner points and a PROJ4 string, and
' subdivides it recursively into quarters that are addressed by one digit per level. CheckRaster,
' which the oExtent setter also runs, brings the corners into the fixed order that every
' subdivision routine assumes. GetChild and GetChildRaster split a cell the same way, into quarter
' 1 top-left, 2 top-right, 3 bottom-left and 4 bottom-right. GetRasterValue walks a point down
' through GetChildRaster to build a digit code, while ChildPolygon and GetRasterCenter walk a code
' down through GetChild to a polygon or a centre point. ChildPolygonMinutenfeld further divides
' one quarter into a five-by-three grid with optional upper or lower halves, and reprojection
' between the stored PROJ4 and a caller's PROJ4 goes through clsProjection and
' clsCoordinateSystem.
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports NORNERIO.Standard
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.LinearReferencing
Imports ICSharpCode.SharpZipLib
Imports NORNERIO.Standard.BaseClasses

Public Class clsRasterItem

#Region "Konstruktoren"
    ''' <summary>
    ''' Leaves all eight corner values at 0 and PROJ4 unset, so corners have to be assigned through
    ''' the X/Y properties or oExtent before any polygon or code is computed.
    ''' </summary>
    Sub New()

    End Sub
#End Region

#Region "Membervariables"
    ''' <summary>
    ''' Corner coordinates of the cell in the stored PROJ4 system; after CheckRaster point 1 is
    ''' top-left, 2 top-right, 3 bottom-right and 4 bottom-left. The subdivision methods read these
    ''' only into local copies, so computing a child never alters the parent cell.
    ''' </summary>
    Private _X1 As Double
    Private _Y1 As Double
    Private _X2 As Double
    Private _Y2 As Double
    Private _X3 As Double
    Private _Y3 As Double
    Private _X4 As Double
    Private _Y4 As Double
    ''' <summary>
    ''' Becomes True only at the end of a CheckRaster run that completed without an exception, and
    ''' nothing here resets it, so the corners are reordered at most once per instance.
    ''' </summary>
    Private _IsRasterChecked As Boolean = False
    Private _PROJ4 As String
    Private _RasterSystemGUID As String
    Private _RasterSystemName As String
    Private _RasterValue As String
    Private _RasterName As String
    Private _Tag As Object = Nothing
    ''' <summary>
    ''' Coordinate systems used to decide whether a point has to be reprojected; _Source is created
    ''' once from _PROJ4 on the first GetRasterValue or GetRasterCenter call, while _Target is
    ''' rebuilt on every such call.
    ''' </summary>
    Private _Source As clsCoordinateSystem = Nothing
    Private _Target As clsCoordinateSystem = Nothing
    ''' <summary>
    ''' One geometry factory per instance; every polygon and point built in this class comes from
    ''' its Factory.
    ''' </summary>
    Private _FactoryClass As clsGeometryFactory = New clsGeometryFactory()

#End Region

#Region "Properties"
    Property PROJ4 As String
        Get
            Return _PROJ4
        End Get
        Set(value As String)
            ' Corners are handed to ProjectPoint, from the old string to the new one, only when an
            ' old string exists and none of the eight corner values is exactly 0. The first
            ' assignment therefore just stores the string, and a cell with any corner value of 0
            ' keeps its numbers unchanged.
            If _PROJ4 <> "" And _X1 <> 0 And _X2 <> 0 And _X3 <> 0 And _X4 <> 0 And _Y1 <> 0 And _Y2 <> 0 And _Y3 <> 0 And _Y4 <> 0 Then
                Dim oCS As New clsProjection
                oCS.ProjectPoint(_X1, _Y1, _PROJ4, value)
                oCS.ProjectPoint(_X2, _Y2, _PROJ4, value)
                oCS.ProjectPoint(_X3, _Y3, _PROJ4, value)
                oCS.ProjectPoint(_X4, _Y4, _PROJ4, value)
            End If
            ' Stored only after the projection calls, because they need the previous string as
            ' their source system.
            _PROJ4 = value
        End Set
    End Property
    Property Tag As Object
        Get
            Return _Tag
        End Get
        Set(value As Object)
            _Tag = value
        End Set
    End Property
    Property RasterSystemName As String
        Get
            Return _RasterSystemName
        End Get
        Set(value As String)
            _RasterSystemName = value
        End Set
    End Property
    ''' <summary>
    ''' Text code of the cell; within this class only ChildPolygonMattfeld reads it, and only as a
    ''' number.
    ''' </summary>
    Property Value As String
        Get
            Return _RasterValue
        End Get
        Set(value As String)
            _RasterValue = value
        End Set
    End Property
    Property Name As String
        Get
            Return _RasterName
        End Get
        Set(value As String)
            _RasterName = value
        End Set
    End Property
    Property RasterSystemGUID As String
        Get
            Return _RasterSystemGUID
        End Get
        Set(value As String)
            _RasterSystemGUID = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only; CheckRaster is the only place that sets it, once it has reordered the corners.
    ''' </summary>
    ReadOnly Property IsRasterChecked As Boolean
        Get
            Return _IsRasterChecked
        End Get
    End Property
    ''' <summary>
    ''' Plain setters: assigning a corner does not run CheckRaster, so corners set one by one must
    ''' already follow the top-left, top-right, bottom-right, bottom-left order that GetChild and
    ''' the Minutenfeld grid rely on.
    ''' </summary>
    Property X1 As Double
        Get
            Return _X1
        End Get
        Set(value As Double)
            _X1 = value
        End Set
    End Property
    Property X2 As Double
        Get
            Return _X2
        End Get
        Set(value As Double)
            _X2 = value
        End Set
    End Property
    Property X3 As Double
        Get
            Return _X3
        End Get
        Set(value As Double)
            _X3 = value
        End Set
    End Property
    Property X4 As Double
        Get
            Return _X4
        End Get
        Set(value As Double)
            _X4 = value
        End Set
    End Property
    Property Y1 As Double
        Get
            Return _Y1
        End Get
        Set(value As Double)
            _Y1 = value
        End Set
    End Property
    Property Y2 As Double
        Get
            Return _Y2
        End Get
        Set(value As Double)
            _Y2 = value
        End Set
    End Property
    Property Y3 As Double
        Get
            Return _Y3
        End Get
        Set(value As Double)
            _Y3 = value
        End Set
    End Property
    Property Y4 As Double
        Get
            Return _Y4
        End Get
        Set(value As Double)
            _Y4 = value
        End Set
    End Property

    ''' <summary>
    ''' Closed ring of the four corners in their stored order, returned as a polygon; if building it
    ''' throws, the property yields Nothing instead of raising.
    ''' </summary>
    ReadOnly Property Polygon As Polygon
        Get
            Try
                ' Dim aCoords(4) allocates five elements, indices 0 to 4; the fifth repeats corner
                ' 1 because a polygon ring has to end on its start point.
                Dim aCoords(4) As Coordinate
                aCoords(0) = New Coordinate(X1, Y1)
                aCoords(1) = New Coordinate(X2, Y2)
                aCoords(2) = New Coordinate(X3, Y3)
                aCoords(3) = New Coordinate(X4, Y4)
                aCoords(4) = New Coordinate(X1, Y1)
                Return Factory.CreatePolygon(aCoords)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Every geometry in this class is created through this factory, which is taken from the
    ''' clsGeometryFactory field.
    ''' </summary>
    Private ReadOnly Property Factory() As NetTopologySuite.Geometries.GeometryFactory
        Get
            Return _FactoryClass.Factory
        End Get
    End Property


#End Region

#Region "Memberfunctions"
    ''' <summary>
    ''' Returns the cell outline with its corners passed through ProjectPoint from the stored PROJ4
    ''' to the given one. The stored corner fields are left as they are, since only the X and Y of
    ''' the new Coordinate objects are handed over.
    ''' </summary>
    Function GetPolygon(PROJ4 As String) As Polygon
        Try
            ' A blank or all-space PROJ4 returns the untransformed Polygon; a Nothing argument
            ' makes Trim throw, which the Catch turns into Nothing.
            If PROJ4.Trim = "" Then Return Polygon
            Dim aCoordsA(4) As Coordinate
            aCoordsA(0) = New Coordinate(X1, Y1)
            aCoordsA(1) = New Coordinate(X2, Y2)
            aCoordsA(2) = New Coordinate(X3, Y3)
            aCoordsA(3) = New Coordinate(X4, Y4)
            aCoordsA(4) = New Coordinate(X1, Y1)

            Dim oCS As New clsProjection
            oCS.ProjectPoint(aCoordsA(0).X, aCoordsA(0).Y, _PROJ4, PROJ4)
            oCS.ProjectPoint(aCoordsA(1).X, aCoordsA(1).Y, _PROJ4, PROJ4)
            oCS.ProjectPoint(aCoordsA(2).X, aCoordsA(2).Y, _PROJ4, PROJ4)
            oCS.ProjectPoint(aCoordsA(3).X, aCoordsA(3).Y, _PROJ4, PROJ4)
            ' Index 4 is pointed at the same object as index 0 after the projection calls, so the
            ' ring closes on whatever values the first coordinate then holds.
            aCoordsA(4) = aCoordsA(0)
            Return Factory.CreatePolygon(aCoordsA)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Default property, so an instance can be indexed directly with a row and a column (and an
    ''' optional child row and column). It reads Value as an integer for clsTK25Mattfeld and returns
    ''' the polygon of the item that GetMattfeldItem picks; the corners of this instance are not
    ''' used.
    ''' </summary>
    Default ReadOnly Property ChildPolygonMattfeld(IndexZeile As Integer, IndexSpalte As Integer, Optional IndexZeileChild As Integer = -1, Optional IndexSpalteChild As Integer = -1) As Polygon
        Get
            Try
                ' Value is converted only when IsNumber accepts it; otherwise the result is
                ' Nothing.
                If IsNumber(Value) = False Then Return Nothing
                Dim oTK25 As New clsTK25Mattfeld(CInt(Value))
                Dim oItem As clsRasterItem = oTK25.GetMattfeldItem(IndexZeile, IndexSpalte, IndexZeileChild, IndexSpalteChild)
                ' If GetMattfeldItem returns Nothing, reading Polygon throws and the Catch returns
                ' Nothing.
                Return oItem.Polygon
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Selects whether ChildPolygonMinutenfeld returns the whole grid cell (Central), only its
    ''' upper half (Nord) or only its lower half (Sued).
    ''' </summary>
    Public Enum eMinutenFeldModus
        Central
        Nord
        Sued
    End Enum
    ''' <summary>
    ''' Returns one of fifteen cells inside a quarter of this raster, with Quadrant numbered as in
    ''' GetChild. The quarter is split into five columns and three rows measured from its
    ''' bottom-left corner 4. Cells are numbered row by row from the top-left: 1 to 5 in the top
    ''' row, 6 to 10 in the middle and 11 to 15 at the bottom. Out-of-range arguments or any
    ''' exception give Nothing.
    ''' </summary>
    ReadOnly Property ChildPolygonMinutenfeld(Quadrant As Integer, Minutenfeld As Integer, Optional Modus As eMinutenFeldModus = eMinutenFeldModus.Central) As Polygon
        Get
            Try
                ' Local copies are narrowed step by step, so the stored corners stay intact.
                Dim oX1 As Double = _X1
                Dim oX2 As Double = _X2
                Dim oX3 As Double = _X3
                Dim oX4 As Double = _X4
                Dim oY1 As Double = _Y1
                Dim oY2 As Double = _Y2
                Dim oY3 As Double = _Y3
                Dim oY4 As Double = _Y4

                ' Both ranges are checked before any geometry is built; Quadrant 0 or Minutenfeld
                ' 16, for example, return Nothing straight away.
                If Quadrant < 1 Or Quadrant > 4 Then Return Nothing
                If Minutenfeld < 1 Or Minutenfeld > 15 Then Return Nothing

                ' After this call the copies hold the chosen quarter, still ordered top-left,
                ' top-right, bottom-right, bottom-left.
                If GetChild(Quadrant, oX1, oY1, oX2, oY2, oX3, oY3, oX4, oY4) = False Then Return Nothing

                'Die Quadranten werden standardmäßig durch die statische Funktion GetChild(B1,X1,Y1,X2,Y2,X3,Y3,X4,Y4) erzeugt.
                'Danach werden dann die Minutenfelder berechnet
                'vorgabe: oX1,oY1 ist oben links, oX2,oY2 ist unten links, oX3,oY3 ist unten rechts, oX4,oY4 ist oben rechts
                'Es wird also in erster Linie das Raster in oberes und unteres Rasterfeld unterteilt
                'Die Minutenfelder werden vom Quadranten ausgehend statisch konzipiert durch 5 Spalten und 3 Zeilen gekennzeichnet 
                'Also z.B. Minutenfeld 1 Nord (unterteiltes Minutenfeld Nord) S = 0 (ausgehend von links), Z = 2 (ausgehend von unten)
                'Minutenfeld 2 nord S1 Z2, 3, 4, 5 Nord analog S1->S4 und Z=2, Minutenfeld 6, 7, 8, 9, 10 Nord analog S0 -> S4 Z=1, MF 11, 12, 13, 14, 15 Nord analog...(S0->S4, Z=0)
                'Modus nord unten = (oX2,oY2) Modus sued oben = (oX3, oY3)
                'Es wird also eigenltich nur der rechte Teil des Quadranten oben und unten geteilt und die neuen Eckpunkte ermittelt.
                'Der Modus Nord gibt an, dass es sich um das obere Feld handelt, wenn Sued, dann unteres
                'ohne "berechnet" wird eine Matrix 11 2 3 4 5
                '                                21 2 3 4 5 und Z0 1 2, S0 1 2 3 4 5
                '                                30 1 2 3 4 5
                Dim vecS As Vector
                Dim vecZ As Vector
                ' vecS is one fifth of the bottom edge, running from corner 4 towards corner 3, so
                ' it is one column step even for a skewed quadrilateral.
                Dim Spalte As Double = (oX3 - oX4) / 5
                Dim Zeile As Double = (oY3 - oY4) / 5 '5 Spalten
                vecS.X = Spalte
                vecS.Y = Zeile
                ' vecZ is one third of the left edge, running from corner 4 up to corner 1, so it
                ' is one row step.
                Spalte = (oX1 - oX4) / 3 'Spaltenvektor aufspannen
                Zeile = (oY1 - oY4) / 3 '3 Zeilen (ohne die obere Hälfte)
                vecZ.X = Spalte
                vecZ.Y = Zeile
                'Im nächsten Schritt wird der Anfangspunkt "nur die untere Hälfte" zuerst ermittelt.
                Dim IndexS As Integer
                Dim IndexZ As Integer
                ' IndexS is the column counted from the left (0 to 4) and IndexZ the row counted
                ' from the bottom (0 to 2); Minutenfeld 7, for example, gives IndexS 1 and IndexZ
                ' 1, the second cell of the middle row.
                Select Case Minutenfeld
                    Case 1 To 5
                        IndexS = Minutenfeld - 1
                        IndexZ = 2
                    Case 6 To 10
                        IndexS = Minutenfeld - 6
                        IndexZ = 1
                    Case 11 To 15
                        IndexS = Minutenfeld - 11
                        IndexZ = 0
                End Select

                'X1 -> X1 + IndexS *VecS X4  + (IndexZ+1)*VecZ
                oX1 = oX4 + IndexS * vecS.X + (IndexZ + 1) * vecZ.X
                oY1 = oY4 + IndexS * vecS.Y + (IndexZ + 1) * vecZ.Y
                ' Worked example on the unit square with Quadrant 1 (x 0 to 0.5, y 0.5 to 1): vecS
                ' is (0.1, 0) and vecZ is (0, 1/6), so Minutenfeld 7 gives corner 1 (0.1, 0.833),
                ' corner 2 (0.2, 0.833), corner 3 (0.2, 0.667) and corner 4 (0.1, 0.667).
                oX2 = oX4 + (IndexS + 1) * vecS.X + (IndexZ + 1) * vecZ.X
                oY2 = oY4 + (IndexS + 1) * vecS.Y + (IndexZ + 1) * vecZ.Y
                oX3 = oX4 + (IndexS + 1) * vecS.X + IndexZ * vecZ.X
                oY3 = oY4 + (IndexS + 1) * vecS.Y + IndexZ * vecZ.Y
                ' Corner 4 is overwritten last because all four corner formulas use the quarter's
                ' original oX4 and oY4 as the grid origin; moving it earlier would shift the other
                ' corners.
                oX4 = oX4 + IndexS * vecS.X + IndexZ * vecZ.X
                oY4 = oY4 + IndexS * vecS.Y + IndexZ * vecZ.Y

                ' Nord moves the two lower corners to the midpoints of the left and right edges
                ' and keeps the upper half, Sued moves the two upper corners there and keeps the
                ' lower half, and Central leaves the cell whole. In the example above, Nord yields
                ' a lower edge at y 0.75.
                Select Case Modus
                    Case eMinutenFeldModus.Nord
                        oX4 = (oX1 + oX4) / 2
                        oY4 = (oY1 + oY4) / 2
                        oX3 = (oX2 + oX3) / 2
                        oY3 = (oY2 + oY3) / 2
                    Case eMinutenFeldModus.Sued
                        oX1 = (oX1 + oX4) / 2
                        oY1 = (oY1 + oY4) / 2
                        oX2 = (oX2 + oX3) / 2
                        oY2 = (oY2 + oY3) / 2
                End Select
                ' Closed ring, with corner 1 repeated at the end.
                Dim acoords(4) As Coordinate
                acoords(0) = New Coordinate(oX1, oY1)
                acoords(1) = New Coordinate(oX2, oY2)
                acoords(2) = New Coordinate(oX3, oY3)
                acoords(3) = New Coordinate(oX4, oY4)
                acoords(4) = New Coordinate(oX1, oY1)
                Return Factory.CreatePolygon(acoords)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Turns a digit code into its cell polygon: each decimal digit of RasterWert, read from the
    ''' left, picks a quarter through GetChild and narrows the local corner copies. On the unit
    ''' square, 42 gives x 0.75 to 1 and y 0.25 to 0.5. A digit that GetChild rejects (it accepts
    ''' only 1 to 4), or any exception, gives Nothing.
    ''' </summary>
    ReadOnly Property ChildPolygon(RasterWert As Integer) As Polygon
        Get
            Try
                Dim oX1 As Double = _X1
                Dim oX2 As Double = _X2
                Dim oX3 As Double = _X3
                Dim oX4 As Double = _X4
                Dim oY1 As Double = _Y1
                Dim oY2 As Double = _Y2
                Dim oY3 As Double = _Y3
                Dim oY4 As Double = _Y4

                Dim IntIndex As Integer
                Do
                    ' The first character is tested and then converted implicitly to an Integer
                    ' quarter number.
                    If IsNumber(RasterWert.ToString.Substring(0, 1)) Then
                        IntIndex = RasterWert.ToString.Substring(0, 1)
                        If GetChild(IntIndex, oX1, oY1, oX2, oY2, oX3, oY3, oX4, oY4) = False Then
                            Return Nothing
                        Else
                            If RasterWert.ToString.Length > 1 Then
                                ' A zero in the next position is rejected here because converting
                                ' the remaining string back to an Integer would drop a leading
                                ' zero; without this check, 102 would silently become cell 1
                                ' followed by 2.
                                If RasterWert.ToString.Substring(1, 1) = "0" Then Return Nothing
                                RasterWert = RasterWert.ToString.Substring(1)
                            Else
                                ' The last digit has been used, and setting 0 ends the loop.
                                RasterWert = 0
                            End If
                        End If
                    End If
                Loop Until RasterWert <= 0
                Dim acoords(4) As Coordinate
                acoords(0) = New Coordinate(oX1, oY1)
                acoords(1) = New Coordinate(oX2, oY2)
                acoords(2) = New Coordinate(oX3, oY3)
                acoords(3) = New Coordinate(oX4, oY4)
                acoords(4) = New Coordinate(oX1, oY1)
                Return Factory.CreatePolygon(acoords)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Midpoint of two points, used to halve cell edges and diagonals.
    ''' </summary>
    Private Function GetMiddleCoordinate(oX1 As Double, oY1 As Double, oX2 As Double, oY2 As Double) As Coordinate
        Try
            Dim oP As New Coordinate((oX1 + oX2) / 2, (oY1 + oY2) / 2)
            Return oP
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same midpoint for two Coordinate objects; a Nothing argument makes the member access throw,
    ''' and the Catch then returns Nothing.
    ''' </summary>
    Private Function GetMiddleCoordinate(Coord1 As Coordinate, Coord2 As Coordinate) As Coordinate
        Try
            Dim oP As New Coordinate((Coord1.X + Coord2.X) / 2, (Coord1.Y + Coord2.Y) / 2)
            Return oP
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Axis-aligned box view of the cell. The getter reads minimum X from corner 1, maximum X from
    ''' corner 2, minimum Y from corner 3 and maximum Y from corner 1, which matches the ordered
    ''' corner layout.
    ''' </summary>
    Property oExtent As DotSpatial.Data.Extent
        Get
            Return New DotSpatial.Data.Extent(_X1, _Y3, _X2, _Y1)
        End Get
        Set(value As DotSpatial.Data.Extent)
            ' The setter writes a rectangle directly in the ordered layout: 1 (MinX, MaxY), 2
            ' (MaxX, MaxY), 3 (MaxX, MinY) and 4 (MinX, MinY).
            _X1 = value.MinX
            _X2 = value.MaxX
            _X3 = value.MaxX
            _X4 = value.MinX
            _Y1 = value.MaxY
            _Y2 = value.MaxY
            _Y3 = value.MinY
            _Y4 = value.MinY
            ' CheckRaster then marks the cell as checked; if it was already checked earlier, it
            ' returns at once and these corners are kept as written.
            CheckRaster()
        End Set
    End Property


    ''' <summary>
    ''' Establishes the corner order the subdivision code needs. The two points with the smallest X
    ''' form the left side and the other two the right side, and on each side the point with the
    ''' greater Y goes to the top. Example: input 1 (10,0), 2 (0,0), 3 (0,10), 4 (10,10) comes out
    ''' as 1 (0,10), 2 (10,10), 3 (10,0), 4 (0,0).
    ''' </summary>
    Sub CheckRaster()
        Dim dMinX As Double = 9999
        Dim IndexMinX As Integer = 0
        Dim IndexMinY As Integer = 0
        Dim IndexMaxX As Integer = 0
        Dim IndexMaxY As Integer = 0
        Dim dMinY As Double
        Dim dMaxY As Double
        ' Original corners are saved first because the reordering writes through the X1 to Y4
        ' properties, and the later Select blocks have to read the values from before the move.
        Dim oX1 As Double = _X1
        Dim oY1 As Double = _Y1
        Dim oX2 As Double = _X2
        Dim oY2 As Double = _Y2
        Dim oX3 As Double = _X3
        Dim oY3 As Double = _Y3
        Dim oX4 As Double = _X4
        Dim oY4 As Double = _Y4
        'die ersten vier müssen abgelegt werden 
        'der niedrigste Wert wird als Index X 1 festgelegt 
        'der zweite als Index X2 
        'der X1Y (zu gehörender X1 Wert) wird als kleiner Y festgesetzt 
        'der X2Y (zu gehörender X2 Wert) wird als größerer Y festgesetzt
        Try
            ' A second call does nothing, so corners changed after the first check are never
            ' reordered again.
            If _IsRasterChecked = True Then Exit Sub
            'Testwert:
            '1; IndexX1 = 1 IndexX2 = 4
            dMinX = 9999999999999
            ' First pass: the smallest X of the four points.
            If _X1 < dMinX Then dMinX = _X1
            If _X2 < dMinX Then dMinX = _X2
            If _X3 < dMinX Then dMinX = _X3
            If _X4 < dMinX Then dMinX = _X4
            ' On equal X the lowest index wins, because each line fires only while IndexMinX is
            ' still 0.
            If _X1 = dMinX And IndexMinX = 0 Then IndexMinX = 1
            If _X2 = dMinX And IndexMinX = 0 Then IndexMinX = 2
            If _X3 = dMinX And IndexMinX = 0 Then IndexMinX = 3
            If _X4 = dMinX And IndexMinX = 0 Then IndexMinX = 4
            ' A second pass over the three remaining points finds the next smallest X; its index
            ' goes into IndexMinY, which therefore names the second left-hand point rather than a
            ' Y minimum.
            dMinX = 9999999999999
            If IndexMinX <> 1 Then
                If _X1 < dMinX Then dMinX = _X1
            End If
            If IndexMinX <> 2 Then
                If _X2 < dMinX Then dMinX = _X2
            End If
            If IndexMinX <> 3 Then
                If _X3 < dMinX Then dMinX = _X3
            End If
            If IndexMinX <> 4 Then
                If _X4 < dMinX Then dMinX = _X4
            End If
            If IndexMinX <> 1 Then
                If _X1 = dMinX And IndexMinY = 0 Then IndexMinY = 1
            End If
            If IndexMinX <> 2 Then
                If _X2 = dMinX And IndexMinY = 0 Then IndexMinY = 2
            End If
            If IndexMinX <> 3 Then
                If _X3 = dMinX And IndexMinY = 0 Then IndexMinY = 3
            End If
            If IndexMinX <> 4 Then
                If _X4 = dMinX And IndexMinY = 0 Then IndexMinY = 4
            End If
            'Testx
            Select Case IndexMinX
                Case 1
                    ' Here dMinY and dMaxY simply hold the Y values of the first and second
                    ' left-hand points.
                    dMinY = Y1
                Case 2
                    dMinY = Y2
                Case 3
                    dMinY = Y3
                Case 4
                    dMinY = Y4
            End Select
            'TestX2
            Select Case IndexMinY
                Case 1
                    dMaxY = Y1
                Case 2
                    dMaxY = Y2
                Case 3
                    dMaxY = Y3
                Case 4
                    dMaxY = Y4
            End Select
            'Kleiner X auf Kleinem Y 
            'Größerer X auf Größerem Y
            If dMinY > dMaxY Then
                ' The leftmost point lies higher, so it becomes corner 1 and the second left point
                ' becomes corner 4.
                Select Case IndexMinX
                    Case 1
                        X1 = oX1
                        Y1 = oY1
                    Case 2
                        X1 = oX2
                        Y1 = oY2
                    Case 3
                        X1 = oX3
                        Y1 = oY3
                    Case 4
                        X1 = oX4
                        Y1 = oY4
                End Select
                Select Case IndexMinY
                    Case 1
                        X4 = oX1
                        Y4 = oY1
                    Case 2
                        X4 = oX2
                        Y4 = oY2
                    Case 3
                        X4 = oX3
                        Y4 = oY3
                    Case 4
                        X4 = oX4
                        Y4 = oY4
                End Select
            Else
                ' Otherwise, including the case of equal Y, the second left point becomes corner 1
                ' and the leftmost point becomes corner 4.
                Select Case IndexMinY
                    Case 1
                        X1 = oX1
                        Y1 = oY1
                    Case 2
                        X1 = oX2
                        Y1 = oY2
                    Case 3
                        X1 = oX3
                        Y1 = oY3
                    Case 4
                        X1 = oX4
                        Y1 = oY4
                End Select
                Select Case IndexMinX
                    Case 1
                        X4 = oX1
                        Y4 = oY1
                    Case 2
                        X4 = oX2
                        Y4 = oY2
                    Case 3
                        X4 = oX3
                        Y4 = oY3
                    Case 4
                        X4 = oX4
                        Y4 = oY4
                End Select
            End If
            ' Sentinels are reset; the loop below collects the two unused indices in ascending
            ' order, the first into dMinY and IndexMaxX and the second into dMaxY and IndexMaxY.
            dMinY = 9999
            dMaxY = 9999
            For i = 1 To 4
                If IndexMinX <> i And IndexMinY <> i Then
                    If dMinY = 9999 Then
                        Select Case i
                            Case 1
                                dMinY = oY1
                                IndexMaxX = 1
                            Case 2
                                dMinY = oY2
                                IndexMaxX = 2
                            Case 3
                                dMinY = oY3
                                IndexMaxX = 3
                            Case 4
                                dMinY = oY4
                                IndexMaxX = 4
                        End Select
                    Else
                        Select Case i
                            Case 1
                                dMaxY = oY1
                                IndexMaxY = 1
                            Case 2
                                dMaxY = oY2
                                IndexMaxY = 2
                            Case 3
                                dMaxY = oY3
                                IndexMaxY = 3
                            Case 4
                                dMaxY = oY4
                                IndexMaxY = 4
                        End Select
                    End If
                End If
            Next
            ' The higher of the two right-hand points becomes corner 2 and the lower one corner 3;
            ' equal Y values take the Else branch, which makes the later index corner 2.
            If dMinY > dMaxY Then
                Select Case IndexMaxX
                    Case 1
                        X2 = oX1
                        Y2 = oY1
                    Case 2
                        X2 = oX2
                        Y2 = oY2
                    Case 3
                        X2 = oX3
                        Y2 = oY3
                    Case 4
                        X2 = oX4
                        Y2 = oY4
                End Select
                Select Case IndexMaxY
                    Case 1
                        X3 = oX1
                        Y3 = oY1
                    Case 2
                        X3 = oX2
                        Y3 = oY2
                    Case 3
                        X3 = oX3
                        Y3 = oY3
                    Case 4
                        X3 = oX4
                        Y3 = oY4
                End Select
            Else
                Select Case IndexMaxY
                    Case 1
                        X2 = oX1
                        Y2 = oY1
                    Case 2
                        X2 = oX2
                        Y2 = oY2
                    Case 3
                        X2 = oX3
                        Y2 = oY3
                    Case 4
                        X2 = oX4
                        Y2 = oY4
                End Select
                Select Case IndexMaxX
                    Case 1
                        X3 = oX1
                        Y3 = oY1
                    Case 2
                        X3 = oX2
                        Y3 = oY2
                    Case 3
                        X3 = oX3
                        Y3 = oY3
                    Case 4
                        X3 = oX4
                        Y3 = oY4
                End Select
            End If
            ' Reached only when the whole reordering has run; the empty Catch swallows any
            ' exception, and the flag then stays False.
            _IsRasterChecked = True
        Catch ex As Exception
        End Try
    End Sub    'Stellt sicher, dass das Raster so gestellt ist, dass die Punkte so ausgerichtet sind 1 oben links, 2 oben rechts, 3 unten rechts, 4 unten links

    ''' <summary>
    ''' Finds which quarter of the given cell contains Point and narrows the ByRef corners to that
    ''' quarter, returning its number 1 to 4 in the same layout as GetChild. A point matching the
    ''' cell centroid (X to 5 decimals, Y to 4) returns ReturnValueIfCenter with the corners
    ''' unchanged. A point outside every quarter, or an exception, returns -1.
    ''' </summary>
    Private Function GetChildRaster(ByRef Point As Coordinate, ByRef oX1 As Double, ByRef oY1 As Double, ByRef oX2 As Double, ByRef oY2 As Double, ByRef oX3 As Double, ByRef oY3 As Double, ByRef oX4 As Double, ByRef oY4 As Double, Optional ReturnValueIfCenter As Integer = 1) As Integer
        Try
            'ist er im raum 
            'ist er in der Unterzelle ByRef Wert ist der Rasterwert (1,2,3,4) 
            'Return(1) wenn Centerpoint
            Dim oListA As New List(Of Coordinate)
            oListA.Add(New Coordinate(oX1, oY1))
            oListA.Add(New Coordinate(oX2, oY2))
            oListA.Add(New Coordinate(oX3, oY3))
            oListA.Add(New Coordinate(oX4, oY4))
            oListA.Add(New Coordinate(oX1, oY1))
            Dim oP As Polygon = Factory.CreatePolygon(oListA.ToArray)
            ' Because the corners are not narrowed on a centre hit, the next level finds the same
            ' centroid again, so a centre point repeats this digit at every level; with the
            ' default of 1 and a Length of 4, GetRasterValue yields 1111.
            If Math.Round(oP.Centroid.X, 5) = Math.Round(Point.X, 5) And Math.Round(oP.Centroid.Y, 4) = Math.Round(Point.Y, 4) Then Return ReturnValueIfCenter
            ' Quarters are tried in order 1 to 4, and a distance of 0 is the test, so a point on a
            ' shared edge goes to the first quarter that touches it; a point on the vertical
            ' midline, for example, lands in 1 or 3, never in 2 or 4.
            For i = 1 To 4
                Select Case i
                    Case 1
                        oListA = New List(Of Coordinate)
                        oListA.Add(New Coordinate(oX1, oY1))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX2, oY2)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX3, oY3)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX4, oY4)))
                        oListA.Add(New Coordinate(oX1, oY1))
                        oP = Factory.CreatePolygon(oListA.ToArray)
                        If oP.Distance(Factory.CreatePoint(Point)) = 0 Then
                            ' The quarter's first four ring coordinates become the new corners,
                            ' which keeps the top-left to bottom-left order for the next level.
                            oX1 = oP.Coordinates(0).X
                            oY1 = oP.Coordinates(0).Y
                            oX2 = oP.Coordinates(1).X
                            oY2 = oP.Coordinates(1).Y
                            oX3 = oP.Coordinates(2).X
                            oY3 = oP.Coordinates(2).Y
                            oX4 = oP.Coordinates(3).X
                            oY4 = oP.Coordinates(3).Y
                            Return 1
                        End If
                    Case 2
                        oListA = New List(Of Coordinate)
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX2, oY2)))
                        oListA.Add(New Coordinate(oX2, oY2))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX2, oY2, oX3, oY3)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX2, oY2, oX4, oY4)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX2, oY2)))
                        oP = Factory.CreatePolygon(oListA.ToArray)
                        If oP.Distance(Factory.CreatePoint(Point)) = 0 Then
                            oX1 = oP.Coordinates(0).X
                            oY1 = oP.Coordinates(0).Y
                            oX2 = oP.Coordinates(1).X
                            oY2 = oP.Coordinates(1).Y
                            oX3 = oP.Coordinates(2).X
                            oY3 = oP.Coordinates(2).Y
                            oX4 = oP.Coordinates(3).X
                            oY4 = oP.Coordinates(3).Y
                            Return 2
                        End If
                    Case 3
                        oListA = New List(Of Coordinate)
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX4, oY4)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX2, oY2, oX4, oY4)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX3, oY3, oX4, oY4)))
                        oListA.Add(New Coordinate(oX4, oY4))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX4, oY4)))
                        oP = Factory.CreatePolygon(oListA.ToArray)
                        If oP.Distance(Factory.CreatePoint(Point)) = 0 Then
                            oX1 = oP.Coordinates(0).X
                            oY1 = oP.Coordinates(0).Y
                            oX2 = oP.Coordinates(1).X
                            oY2 = oP.Coordinates(1).Y
                            oX3 = oP.Coordinates(2).X
                            oY3 = oP.Coordinates(2).Y
                            oX4 = oP.Coordinates(3).X
                            oY4 = oP.Coordinates(3).Y
                            Return 3
                        End If
                    Case 4
                        oListA = New List(Of Coordinate)
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX3, oY3)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX2, oY2, oX3, oY3)))
                        oListA.Add(New Coordinate(oX3, oY3))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX3, oY3, oX4, oY4)))
                        oListA.Add(New Coordinate(GetMiddleCoordinate(oX1, oY1, oX3, oY3)))
                        oP = Factory.CreatePolygon(oListA.ToArray)
                        If oP.Distance(Factory.CreatePoint(Point)) = 0 Then
                            oX1 = oP.Coordinates(0).X
                            oY1 = oP.Coordinates(0).Y
                            oX2 = oP.Coordinates(1).X
                            oY2 = oP.Coordinates(1).Y
                            oX3 = oP.Coordinates(2).X
                            oY3 = oP.Coordinates(2).Y
                            oX4 = oP.Coordinates(3).X
                            oY4 = oP.Coordinates(3).Y
                            Return 4
                        End If
                End Select
            Next
            ' No quarter contained the point, so it lies outside the cell.
            Return -1
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Returns the cell code of a point, one digit 1 to 4 per level. Length counts the levels, so
    ''' Length 4 gives up to four digits. Length is capped at 8, giving at most eight digits such as
    ''' 44444444, which stays below Integer.MaxValue (2,147,483,647). Length 0 returns 0.
    ''' </summary>
    Function GetRasterValue(X As Double, Y As Double, Optional PROJ4 As String = "", Optional Length As Integer = 4, Optional ReturnValueIfCenter As Integer = 1) As Integer
        'Länge = 1 bei analysefeld, wenn IsCheckedRaster. Läge = 2 bei Kartenmaßstab etc...
        'Kalkuliert von links oben 1 und 4 gegen den Uhrzeigersinn angezeigt
        If Length = 0 Then Return 0
        ' When no PROJ4 is given, the stored one is used as the point's system.
        If PROJ4 = "" Then PROJ4 = _PROJ4
        If Length > 8 Then Length = 8
        ' The source system is created on first use and kept for later calls of this method and
        ' of GetRasterCenter; the target system is built from this call's PROJ4.
        If _Source Is Nothing Then _Source = New clsCoordinateSystem(_PROJ4)
        _Target = New clsCoordinateSystem(PROJ4)

        ' The point is passed to ProjectPoint, from PROJ4 to the stored system, only when IsSame
        ' reports a different system; a False result ends the lookup with 0.
        If _Source.IsSame(_Target.PROJ4String) = False Then
            Dim oCS As New clsProjection
            If oCS.ProjectPoint(X, Y, PROJ4, _PROJ4) = False Then
                Return 0
            End If
        End If
        ' Working corners start as the full cell and are narrowed by each GetChildRaster call.
        Dim P As New Coordinate(X, Y)
        Dim sOutput As String = ""
        Dim Result As Integer
        Dim oX1 As Double = _X1
        Dim oX2 As Double = _X2
        Dim oX3 As Double = _X3
        Dim oX4 As Double = _X4
        Dim oY1 As Double = _Y1
        Dim oY2 As Double = _Y2
        Dim oY3 As Double = _Y3
        Dim oY4 As Double = _Y4

        ' Each level appends one digit until Length digits are collected or GetChildRaster returns
        ' -1. Example on the unit square with corners 1 (0,1), 2 (1,1), 3 (1,0), 4 (0,0), point
        ' (0.8, 0.3) and Length 2: level one hits quarter 4 (x 0.5 to 1, y 0 to 0.5), and level
        ' two hits quarter 2 of that (x 0.75 to 1, y 0.25 to 0.5), giving 42.
        Do
            Result = GetChildRaster(P, oX1, oY1, oX2, oY2, oX3, oY3, oX4, oY4, ReturnValueIfCenter)
            If Result > -1 Then
                sOutput &= CStr(Result)
            Else
                Exit Do
            End If
        Loop Until sOutput.Length = Length
        ' A digit string that IsNumber rejects gives 0.
        If IsNumber(sOutput) Then
            Return CInt(sOutput)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Inverse of GetRasterValue: walks the digits of RasterValue down through GetChild and returns
    ''' the centre of the resulting cell, reprojected into PROJ4 when that differs from the stored
    ''' system. Code 42 on the unit square gives (0.875, 0.375).
    ''' </summary>
    Function GetRasterCenter(RasterValue As Integer, Optional PROJ4 As String = "") As Coordinate
        Dim sOutput As String = CStr(RasterValue)
        Dim sTest As String
        Dim oX1 As Double = _X1
        Dim oX2 As Double = _X2
        Dim oX3 As Double = _X3
        Dim oX4 As Double = _X4
        Dim oY1 As Double = _Y1
        Dim oY2 As Double = _Y2
        Dim oY3 As Double = _Y3
        Dim oY4 As Double = _Y4

        Do
            ' Digits are consumed from the left. A digit that GetChild rejects stops the walk and
            ' leaves the cell of the digits before it, so 0 or 5 returns the centre of the whole
            ' raster.
            sTest = Left(sOutput, 1)
            sOutput = Right(sOutput, Len(sOutput) - 1)
            If GetChild(CInt(sTest), oX1, oY1, oX2, oY2, oX3, oY3, oX4, oY4) = False Then
                Exit Do
            End If
        Loop Until sOutput.Length <= 0

        ' The centre is the midpoint between the midpoint of the left edge (corners 1 and 4) and
        ' the midpoint of the right edge (corners 2 and 3).
        Dim X As Double = (oX1 + oX4) / 2
        Dim Y As Double = (oY1 + oY4) / 2
        'und X3 und X2
        Dim X5 As Double = (oX2 + oX3) / 2
        Dim Y5 As Double = (oY2 + oY3) / 2
        X = (X + X5) / 2
        Y = (Y + Y5) / 2
        If PROJ4 = "" Then PROJ4 = _PROJ4
        If _Source Is Nothing Then _Source = New clsCoordinateSystem(_PROJ4)
        _Target = New clsCoordinateSystem(PROJ4)

        If _Source.IsSame(_Target.PROJ4String) = False Then
            Dim oCS As New clsProjection
            ' The centre is projected from the stored system to PROJ4 only when the systems
            ' differ; a failed projection returns Nothing.
            If oCS.ProjectPoint(X, Y, _PROJ4, PROJ4) = False Then Return Nothing
        End If
        Return New Coordinate(X, Y)
    End Function

    ''' <summary>
    ''' Simple X/Y pair for the column and row steps in ChildPolygonMinutenfeld.
    ''' </summary>
    Private Structure Vector
        Dim X As Double
        Dim Y As Double
    End Structure
    ''' <summary>
    ''' Narrows the ByRef corners to quarter RasterWert (1 top-left, 2 top-right, 3 bottom-left, 4
    ''' bottom-right), keeping the corner order so it can be applied again for the next digit.
    ''' Values outside 1 to 4 return False and leave the corners untouched.
    ''' </summary>
    Private Function GetChild(ByRef RasterWert As Integer, ByRef oX1 As Double, ByRef oY1 As Double, ByRef oX2 As Double, ByRef oY2 As Double, ByRef oX3 As Double, ByRef oY3 As Double, ByRef oX4 As Double, ByRef oY4 As Double) As Boolean
        Try
            If RasterWert < 1 Or RasterWert > 4 Then Return False
            Dim p As Coordinate
            ' Quarter 1 keeps corner 1 and takes the midpoints of edge 1-2, diagonal 1-3 and edge
            ' 1-4; on the unit square that is (0,1), (0.5,1), (0.5,0.5) and (0,0.5).
            Select Case RasterWert
                Case 1
                    oX1 = oX1
                    oY1 = oY1
                    p = GetMiddleCoordinate(oX1, oY1, oX2, oY2)
                    oX2 = p.X
                    oY2 = p.Y
                    p = GetMiddleCoordinate(oX1, oY1, oX3, oY3)
                    oX3 = p.X
                    oY3 = p.Y
                    p = GetMiddleCoordinate(oX1, oY1, oX4, oY4)
                    oX4 = p.X
                    oY4 = p.Y
                    Return True
                Case 2
                    ' The centre is computed into corner 4 before corner 1 is overwritten, because
                    ' it needs the original corner 1; reversing these steps would put corner 4 off
                    ' centre.
                    p = GetMiddleCoordinate(oX1, oY1, oX3, oY3)
                    oX4 = p.X
                    oY4 = p.Y
                    oX2 = oX2
                    oY2 = oY2
                    p = GetMiddleCoordinate(oX1, oY1, oX2, oY2)
                    oX1 = p.X
                    oY1 = p.Y
                    p = GetMiddleCoordinate(oX2, oY2, oX3, oY3)
                    oX3 = p.X
                    oY3 = p.Y
                    Return True
                Case 3
                    ' Corner 1 can be replaced first here, since the remaining midpoints use only
                    ' corners 2, 3 and 4.
                    p = GetMiddleCoordinate(oX1, oY1, oX4, oY4)
                    oX1 = p.X
                    oY1 = p.Y
                    p = GetMiddleCoordinate(oX2, oY2, oX4, oY4)
                    oX2 = p.X
                    oY2 = p.Y
                    p = GetMiddleCoordinate(oX3, oY3, oX4, oY4)
                    oX3 = p.X
                    oY3 = p.Y
                    oX4 = oX4
                    oY4 = oY4
                    Return True
                Case 4
                    ' Corner 1 becomes the centre first, which works because the later midpoints
                    ' use only corners 2, 3 and 4.
                    p = GetMiddleCoordinate(oX1, oY1, oX3, oY3)
                    oX1 = p.X
                    oY1 = p.Y
                    p = GetMiddleCoordinate(oX2, oY2, oX3, oY3)
                    oX2 = p.X
                    oY2 = p.Y
                    oX3 = oX3
                    oY3 = oY3
                    p = GetMiddleCoordinate(oX3, oY3, oX4, oY4)
                    oX4 = p.X
                    oY4 = p.Y
                    Return True
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
