' Converts a NetTopologySuite geometry into coordinate text in the comma-separated "x,y,0" triple
' form, with triples separated by spaces. The geometry constructor picks the concrete geometry
' class, then hands it to one of the private Set routines. That routine records the matching
' eGeometryType and fills exactly one coordinate store: the point string, the line list or the
' polygon outer-boundary list. Callers read the result back through the public properties, which
' can also be set directly after using the empty constructor.
Imports NetTopologySuite.Geometries
Imports System.Text

Public Class clsKMLItem
    ''' <summary>
    ''' Stays at its default of 0, which matches no enum member, until a Set routine runs or the
    ''' property is assigned.
    ''' </summary>
    Private _GeometryType As eGeometryType
    ''' <summary>
    ''' Holds a single "x,y,0" triple, and is used only when the type is Point.
    ''' </summary>
    Private _Coordinates_Point As String = ""
    ''' <summary>
    ''' Holds one string per line part: a LineString gives one entry, a MultiLineString gives one
    ''' entry per member line.
    ''' </summary>
    Private _Coordinates_Lines As New List(Of String)
    ''' <summary>
    ''' Holds one ring string per polygon, built from the shell only, so interior holes never appear
    ''' here.
    ''' </summary>
    Private _Coordinates_Polygons_OuterBoundary As New List(Of String)


    Public Enum eGeometryType
        Point = 1
        LineString = 2
        MultiLineString = 3
        Polygon = 4
        MultiPolygon = 5
    End Enum

    Public Property GeometryType() As eGeometryType
        Get
            Return _GeometryType
        End Get
        Set(ByVal value As eGeometryType)
            _GeometryType = value
        End Set
    End Property

    Public Property Coordinates_Point() As String
        Get
            Return _Coordinates_Point
        End Get
        Set(ByVal value As String)
            ' Trimming strips whitespace around the triple when a caller assigns it directly; a
            ' Nothing value would fail on the Trim call.
            _Coordinates_Point = value.Trim
        End Set
    End Property

    Public Property Coordinates_Lines() As List(Of String)
        Get
            Return _Coordinates_Lines
        End Get
        Set(ByVal value As List(Of String))
            _Coordinates_Lines = value
        End Set
    End Property

    Public Property Coordinates_Polygons_OuterBoundary() As List(Of String)
        Get
            Return _Coordinates_Polygons_OuterBoundary
        End Get
        Set(ByVal value As List(Of String))
            _Coordinates_Polygons_OuterBoundary = value
        End Set
    End Property


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Geometry kinds not tested below leave every field at its initial value. Exceptions raised
    ''' during conversion are caught, so construction returns with whatever was filled before the
    ''' exception.
    ''' </summary>
    Public Sub New(ByVal oGeometry As Geometry)
        Dim oPoint As Point = Nothing
        Dim oLineString As LineString = Nothing
        Dim oPolygon As Polygon = Nothing

        Dim oMultiLineString As MultiLineString = Nothing
        Dim oMultiPolygon As MultiPolygon = Nothing

        Try
            ' Select Case True runs only the first case whose TypeOf test succeeds, so at most one
            ' of the local variables becomes non-Nothing.
            Select Case True
                Case TypeOf oGeometry Is Point
                    oPoint = CType(oGeometry, Point)
                Case TypeOf oGeometry Is LineString
                    oLineString = CType(oGeometry, LineString)
                Case TypeOf oGeometry Is Polygon
                    oPolygon = CType(oGeometry, Polygon)

                Case TypeOf oGeometry Is MultiLineString
                    oMultiLineString = CType(oGeometry, MultiLineString)
                Case TypeOf oGeometry Is MultiPolygon
                    oMultiPolygon = CType(oGeometry, MultiPolygon)
            End Select


            If Not oPoint Is Nothing Then
                SetPoint(oPoint.X, oPoint.Y)
            End If

            If Not oLineString Is Nothing Then
                SetLineString(oLineString)
            End If
            If Not oMultiLineString Is Nothing Then
                SetLineString(oMultiLineString)
            End If

            If Not oPolygon Is Nothing Then
                SetPolygon(oPolygon)
            End If
            If Not oMultiPolygon Is Nothing Then
                SetPolygon(oMultiPolygon)
            End If
        Catch ex As Exception

        End Try

    End Sub

#Region "Geometries"
    Private Sub SetPoint(ByVal X As Double, ByVal Y As Double)
        _GeometryType = eGeometryType.Point
        ' ToString follows the current culture, so a comma decimal separator is turned into a
        ' point. For example, under such a culture X=4,9 and Y=52,3 become "4.9,52.3,0".
        _Coordinates_Point = X.ToString.Replace(",", ".") & "," & Y.ToString.Replace(",", ".") & ",0"
    End Sub

    ''' <summary>
    ''' Builds one space-separated string of triples, each ending with a trailing space. For
    ''' example, coordinates (1,2) and (3,4) give "1,2,0 3,4,0 ".
    ''' </summary>
    Private Sub SetLineString(ByVal oGeometryLineString As LineString)
        Dim oCoordinateLine As Coordinate
        Dim oStringBuilder As New StringBuilder

        _GeometryType = eGeometryType.LineString
        _Coordinates_Lines = New List(Of String)
        For Each oCoordinateLine In oGeometryLineString.Coordinates
            oStringBuilder.Append(oCoordinateLine.X.ToString.Replace(",", ".") & ",")
            oStringBuilder.Append(oCoordinateLine.Y.ToString.Replace(",", ".") & ",0 ")
        Next
        _Coordinates_Lines.Add(oStringBuilder.ToString)
    End Sub

    ''' <summary>
    ''' The single builder is cleared before each member line, so every list entry holds only that
    ''' line's triples.
    ''' </summary>
    Private Sub SetLineString(ByVal oGeometryMultiLineString As MultiLineString)
        Dim oCoordinateLine As Coordinate
        Dim oGeometries As LineString
        Dim oStringBuilder As New StringBuilder

        _GeometryType = eGeometryType.MultiLineString
        _Coordinates_Lines = New List(Of String)
        For Each oGeometries In oGeometryMultiLineString.Geometries
            oStringBuilder.Clear()

            For Each oCoordinateLine In oGeometries.Coordinates
                oStringBuilder.Append(oCoordinateLine.X.ToString.Replace(",", ".") & ",")
                oStringBuilder.Append(oCoordinateLine.Y.ToString.Replace(",", ".") & ",0 ")
            Next
            _Coordinates_Lines.Add(oStringBuilder.ToString)
        Next

    End Sub

    ''' <summary>
    ''' The shell is written in its stored order, and the first coordinate is appended again if the
    ''' ring does not already end on it. For example, (0,0),(1,0),(1,1) becomes "0,0,0 1,0,0 1,1,0
    ''' 0,0,0 ".
    ''' </summary>
    Private Sub SetPolygon(ByVal oGeometryPolygon As Polygon)
        Dim oStringBuilder As New StringBuilder
        Dim oBeginCoordinate As Coordinate = Nothing
        Dim oEndCoordinate As Coordinate = Nothing

        Dim oCoordinatePolygon As Coordinate

        _GeometryType = eGeometryType.Polygon
        _Coordinates_Polygons_OuterBoundary = New List(Of String)
        ' Every coordinate of the outer shell goes into this single ring string.
        For Each oCoordinatePolygon In oGeometryPolygon.Shell.Coordinates
            If oBeginCoordinate Is Nothing Then
                oBeginCoordinate = oCoordinatePolygon
            End If
            oEndCoordinate = oCoordinatePolygon

            oStringBuilder.Append(oCoordinatePolygon.X.ToString.Replace(",", ".") & ",")
            oStringBuilder.Append(oCoordinatePolygon.Y.ToString.Replace(",", ".") & ",0 ")
        Next

        ' Either coordinate differing counts as open. A shell whose first and last points are
        ' equal gets no extra triple, so its start point is not repeated.
        If oBeginCoordinate.X <> oEndCoordinate.X Or oBeginCoordinate.Y <> oEndCoordinate.Y Then
            oStringBuilder.Append(oBeginCoordinate.X.ToString.Replace(",", ".") & ",")
            oStringBuilder.Append(oBeginCoordinate.Y.ToString.Replace(",", ".") & ",0 ")
        End If
        _Coordinates_Polygons_OuterBoundary.Add(oStringBuilder.ToString)
    End Sub


    ''' <summary>
    ''' Produces one closed outer-ring string per member polygon, using the same closing rule as the
    ''' single-polygon overload.
    ''' </summary>
    Private Sub SetPolygon(ByVal oGeometryMultiPolygon As MultiPolygon)
        Dim oStringBuilder As New StringBuilder
        Dim oBeginCoordinate As Coordinate = Nothing
        Dim oEndCoordinate As Coordinate = Nothing

        Dim oCoordinatePolygon As Coordinate
        Dim oPolygon As Polygon

        _GeometryType = eGeometryType.MultiPolygon
        _Coordinates_Polygons_OuterBoundary = New List(Of String)

        For Each oPolygon In oGeometryMultiPolygon.Geometries
            ' The start and end points are reset for each polygon, so the closing check compares
            ' each polygon against its own first coordinate rather than the previous polygon's.
            oBeginCoordinate = Nothing
            oEndCoordinate = Nothing
            oStringBuilder.Clear()

            For Each oCoordinatePolygon In oPolygon.Shell.Coordinates
                If oBeginCoordinate Is Nothing Then
                    oBeginCoordinate = oCoordinatePolygon
                End If
                oEndCoordinate = oCoordinatePolygon

                oStringBuilder.Append(oCoordinatePolygon.X.ToString.Replace(",", ".") & ",")
                oStringBuilder.Append(oCoordinatePolygon.Y.ToString.Replace(",", ".") & ",0 ")
            Next

            If oBeginCoordinate.X <> oEndCoordinate.X Or oBeginCoordinate.Y <> oEndCoordinate.Y Then
                oStringBuilder.Append(oBeginCoordinate.X.ToString.Replace(",", ".") & ",")
                oStringBuilder.Append(oBeginCoordinate.Y.ToString.Replace(",", ".") & ",0 ")
            End If
            _Coordinates_Polygons_OuterBoundary.Add(oStringBuilder.ToString)

        Next
    End Sub
#End Region
End Class
