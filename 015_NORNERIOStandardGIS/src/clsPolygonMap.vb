' Renders polygon and multipolygon geometries into a bitmap, each filled with its own colour and
' outlined in black on a white background. AddData parses each geometry string, rejects anything
' that is not a polygon type, stores it with its colour and widens one shared bounding box. The
' private size properties derive the bitmap's pixel dimensions from that box and ImageSize, and
' GetPoint maps world coordinates to pixels around the box centre. Callers add data first and then
' call DrawMap, and ClearData resets both the list and the box.
Imports NetTopologySuite.Geometries

Public Class clsPolygonMap
    Private Structure udtGeometryData
        Dim Geometry As Geometry
        Dim FillColor As Color
    End Structure
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Pixel length of the longer side of the bounding box; the shorter side is scaled from it by
    ''' ImageHeight or ImageWidth.
    ''' </summary>
    Public Property ImageSize As Integer = 1000
    Private _xLowerLeft As Double = 0R
    Private _yLowerLeft As Double = 0R
    Private _xUpperRight As Double = 0R
    Private _yUpperRight As Double = 0R
    Private _Data As New List(Of udtGeometryData)
    ''' <summary>
    ''' World units per pixel: GetPoint divides each coordinate's offset from the box centre by this
    ''' value to get a pixel offset.
    ''' </summary>
    Private ReadOnly Property BA As Double
        Get
            Dim dX As Double = (_xUpperRight - _xLowerLeft) / ImageWidth
            Dim dY As Double = (_yUpperRight - _yLowerLeft) / ImageHeight
            If dX > dX Then
                Return dX
            Else
                Return dY * 1.02
            End If
        End Get
    End Property
    Private ReadOnly Property CenterX As Double
        Get
            Return _xLowerLeft + (_xUpperRight - _xLowerLeft) / 2R
        End Get
    End Property
    Private ReadOnly Property CenterY As Double
        Get
            Return _yLowerLeft + (_yUpperRight - _yLowerLeft) / 2R
        End Get
    End Property
    Private ReadOnly Property CenterPointX As Integer
        Get
            Return CInt(ImageWidth / 2R)
        End Get
    End Property
    Private ReadOnly Property CenterPointY As Integer
        Get
            Return CInt(ImageHeight / 2R)
        End Get
    End Property
    ''' <summary>
    ''' Keeps the box's aspect ratio: for a box 200 wide and 100 high with ImageSize 1000, the width
    ''' is the longer side, so the height is 100 * 1000 / 200 = 500.
    ''' </summary>
    Private ReadOnly Property ImageHeight As Integer
        Get
            If (_xUpperRight - _xLowerLeft) > (_yUpperRight - _yLowerLeft) Then
                If _xUpperRight - _xLowerLeft = 0 Then
                    Return 0
                Else
                    Return CInt((_yUpperRight - _yLowerLeft) * ImageSize / (_xUpperRight - _xLowerLeft))
                End If
            Else
                Return ImageSize
            End If
        End Get
    End Property
    ''' <summary>
    ''' A square box falls into the Else branch and gives ImageSize for both sides; an empty box
    ''' gives width 0, so the Bitmap constructor in DrawMap throws and DrawMap returns Nothing.
    ''' </summary>
    Private ReadOnly Property ImageWidth As Integer
        Get
            If (_xUpperRight - _xLowerLeft) > (_yUpperRight - _yLowerLeft) Then
                Return ImageSize
            Else
                If _yUpperRight - _yLowerLeft = 0 Then
                    Return 0
                Else
                    Return CInt((_xUpperRight - _xLowerLeft) * ImageSize / (_yUpperRight - _yLowerLeft))
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Zeroing the bounds is needed because AddData treats a zero bound as not yet set.
    ''' </summary>
    Public Function ClearData() As Boolean
        Try
            _Data.Clear()
            _xLowerLeft = 0R
            _yLowerLeft = 0R
            _yUpperRight = 0R
            _xUpperRight = 0R
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function AddData(ByVal sGeometry As String, ByVal FillColor As Color) As Boolean
        Dim Data As New udtGeometryData
        Try
            Dim Geometry As Geometry = clsFunctions.MapWindow4String2Geometry(sGeometry)
            If Geometry Is Nothing Then Return False
            If Not TypeOf Geometry Is Polygon And Not TypeOf Geometry Is MultiPolygon Then Return False
            ' A bound equal to zero counts as unset, so the first geometry added after ClearData
            ' sets all four bounds from its own envelope.
            If _xLowerLeft > Geometry.Envelope.EnvelopeInternal.MinX Or _xLowerLeft = 0R Then _xLowerLeft = Geometry.Envelope.EnvelopeInternal.MinX
            If _yLowerLeft > Geometry.Envelope.EnvelopeInternal.MinY Or _yLowerLeft = 0R Then _yLowerLeft = Geometry.Envelope.EnvelopeInternal.MinY
            If _xUpperRight < Geometry.Envelope.EnvelopeInternal.MaxX Or _xUpperRight = 0R Then _xUpperRight = Geometry.Envelope.EnvelopeInternal.MaxX
            If _yUpperRight < Geometry.Envelope.EnvelopeInternal.MaxY Or _yUpperRight = 0R Then _yUpperRight = Geometry.Envelope.EnvelopeInternal.MaxY
            Data.Geometry = Geometry
            Data.FillColor = FillColor
            _Data.Add(Data)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function DrawMap() As Image
        Try
            ' The bitmap size is read from the bounds at draw time, so it reflects every geometry
            ' added since the last ClearData.
            Dim bmap As New Bitmap(ImageWidth, ImageHeight)
            Dim g As Graphics = Graphics.FromImage(bmap)
            g.FillRectangle(Brushes.White, 0, 0, bmap.Width - 1, bmap.Height - 1)
            For Each Data As udtGeometryData In _Data
                ' Each part of a multipolygon is drawn as its own polygon; a plain polygon has a
                ' single part.
                For i As Integer = 0 To Data.Geometry.NumGeometries - 1
                    Dim Points As List(Of System.Drawing.Point) = GetPoints(Data.Geometry.GetGeometryN(i))
                    ' An empty point list means GetPoints failed on this part, so the part is
                    ' skipped and the remaining parts are still drawn.
                    If Points.Count = 0 Then Continue For
                    g.FillPolygon(New SolidBrush(Data.FillColor), Points.ToArray)
                    g.DrawPolygon(New Pen(Brushes.Black, 1), Points.ToArray)
                Next
            Next
            Return bmap
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Collects the pixel positions of the geometry's coordinates in order; if anything throws, the
    ''' result is an empty list, which DrawMap treats as nothing to draw.
    ''' </summary>
    Private Function GetPoints(ByVal Geometry As Geometry) As List(Of System.Drawing.Point)
        Dim Points As New List(Of System.Drawing.Point)
        Dim Point As System.Drawing.Point?
        Try
            For Each oCoordinate In Geometry.Coordinates
                Point = GetPoint(oCoordinate)
                If Not Point.HasValue Then Continue For
                Points.Add(Point.Value)
            Next
            Return Points
        Catch ex As Exception
            Return New List(Of System.Drawing.Point)
        End Try

    End Function
    Private Function GetPoint(ByVal oCoordinate As Coordinate) As System.Drawing.Point?
        Try
            Dim dXDif As Double = oCoordinate.X - CenterX
            Dim dYDif As Double = oCoordinate.Y - CenterY

            Dim ixDif As Integer = CInt(dXDif / BA)
            Dim iyDif As Integer = CInt(dYDif / BA)

            ' Y is subtracted because image rows grow downwards; for example, with BA = 0.01, a
            ' coordinate 1 unit right of and 1 unit above the centre lands 100 pixels right of and
            ' 100 pixels above the image centre.
            Return New System.Drawing.Point(CenterPointX + ixDif, CenterPointY - iyDif)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
