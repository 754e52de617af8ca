' Provides shapefile and coordinate helpers, shared across callers with no state kept between
' calls: deleting a shapefile's sidecar set, turning an envelope into a rectangular polygon,
' widening a map extent to a window's aspect ratio, testing ring orientation, and converting
' between decimal degrees and degree/minute/second text. Dezimalgrad2Grad is the common splitter
' behind both Dezimalgrad2GradString overloads and the instance _Ex forwarders. Grad2Dezimalgrad
' is the common combiner used by String2Dezimalgrad and GradString2Dezimalgrad. In both directions
' the part below a whole second is counted in sixtieths of a second, so it is divided by 216000
' (60 × 3600) to give degrees.
Imports System.Device.Location
Imports System.IO
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports NetTopologySuite.IO.GeoPackage


Partial Public Class clsFunctions

#Region "Shapefile"

    ''' <summary>
    ''' Deletes a shapefile together with its sidecar files and returns False as soon as one of them
    ''' still exists after its delete. A blank path counts as nothing to delete and returns True. A
    ''' Nothing path throws on Trim.
    ''' </summary>
    Public Shared Function DeleteShapeFile(ShapeFilePath As String) As Boolean

        If ShapeFilePath.Trim = "" Then Return True
        ' A bare file name has an empty directory part, which would otherwise build paths like
        ' "\name.dbf" at the drive root; prefixing "." turns them into ".\name.dbf" in the working
        ' directory.
        If Path.GetDirectoryName(ShapeFilePath) = "" Then ShapeFilePath = Path.Combine(".", ShapeFilePath)
        ' Every extension is handled the same way: the path is rebuilt from directory plus base
        ' name, so "roads", "roads.shp" or "roads.dbf" all select the same file set. Exceptions
        ' from File.Delete are not caught and reach the caller.
        If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".dbf") = True Then
            File.Delete(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".dbf")
            If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".dbf") = True Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shx") = True Then
            File.Delete(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shx")
            If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shx") = True Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".prj") = True Then
            File.Delete(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".prj")
            If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".prj") = True Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".sbn") = True Then
            File.Delete(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".sbn")
            If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".sbn") = True Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shp.xml") = True Then
            File.Delete(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shp.xml")
            If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shp.xml") = True Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".sbx") = True Then
            File.Delete(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".sbx")
            If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".sbx") = True Then
                Return False
            End If
        End If

        ' The .shp is removed last, so any earlier failure returns False while the main file is
        ' still on disk.
        If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shp") = True Then
            File.Delete(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shp")
            If File.Exists(Path.GetDirectoryName(ShapeFilePath) & "\" & Path.GetFileNameWithoutExtension(ShapeFilePath) & ".shp") = True Then
                Return False
            End If
        End If

        ' Also reached when none of the files existed.
        Return True
    End Function

    ''' <summary>
    ''' Builds a rectangular polygon covering the envelope. The corners run MinX/MinY, up the left
    ''' edge, across the top, and down the right edge, which is clockwise with Y pointing up;
    ''' IsClockwise returns True for this ring.
    ''' </summary>
    Public Shared Function GetGeometryFromEnvelope(oEnvelope As Envelope) As Geometry
        ' Five slots, not four: a polygon shell must be closed, so index 4 repeats index 0.
        Dim CoordinatesPoly(4) As Coordinate
        Dim oPolyGeometry As Polygon
        Dim oGeometryFactory As New clsGeometryFactory
        CoordinatesPoly(0) = New Coordinate(oEnvelope.MinX, oEnvelope.MinY)
        CoordinatesPoly(1) = New Coordinate(oEnvelope.MinX, oEnvelope.MaxY)
        CoordinatesPoly(2) = New Coordinate(oEnvelope.MaxX, oEnvelope.MaxY)
        CoordinatesPoly(3) = New Coordinate(oEnvelope.MaxX, oEnvelope.MinY)
        CoordinatesPoly(4) = New Coordinate(oEnvelope.MinX, oEnvelope.MinY)
        oPolyGeometry = oGeometryFactory.Factory.CreatePolygon(CoordinatesPoly)
        Return oPolyGeometry
    End Function

    ''' <summary>
    ''' Enlarges an extent, never shrinks it, so its width-to-height ratio matches the map window
    ''' while keeping its centre. The result is written into the same Extent, or into a new one
    ''' handed back through ByRef when the corners had to be reordered.
    ''' </summary>
    Public Shared Sub UpdateRectToMap(ByRef Extent As Extent, MapWidth As Integer, MapHeight As Integer)
        Dim rectHor As Extent

        Dim Width As Double
        Dim Aspect As Double
        Dim CenterX As Double
        Dim CenterY As Double

        ' A zero height would make Aspect a division by zero, so the extent is returned unchanged.
        If MapHeight = 0 Then
            Exit Sub
        End If

        Aspect = MapWidth / MapHeight
        '''' ReSet Extentreihenfolge
        Dim IsReseted As Boolean = False

        ' Corners are copied and swapped into min/max order so the width and height calculations
        ' below never see a negative span.
        Dim Xmin As Double = Extent.MinX
        Dim Ymin As Double = Extent.MinY
        Dim Xmax As Double = Extent.MaxX
        Dim Ymax As Double = Extent.MaxY
        Dim X As Double
        Dim Y As Double

        If Xmax < Xmin Then
            X = Xmin
            Xmin = Xmax
            Xmax = X
            IsReseted = True
        End If
        If Ymax < Ymin Then
            Y = Ymin
            Ymin = Ymax
            Ymax = Y
            IsReseted = True
        End If

        ' A new Extent is created only when a swap happened; otherwise the caller's own instance
        ' is the one expanded below.
        If IsReseted = True Then
            Extent = New Extent(Xmin, Ymin, Xmax, Ymax)
        End If


        'Erst die Breite anpassen
        CenterX = (Extent.MaxX + Extent.MinX) / 2
        CenterY = (Extent.MaxY + Extent.MinY) / 2

        ' After the reordering above, all three branches reduce to MaxX - MinX, written per sign
        ' case. Dividing by Aspect gives the height that the current width needs at the window's
        ' ratio. rectHor keeps the X span and centres that height on CenterY.
        If Extent.MaxX >= 0 AndAlso Extent.MinX >= 0 Then
            Width = (Extent.MaxX - Extent.MinX) / Aspect
        ElseIf Extent.MaxX >= 0 AndAlso Extent.MinX < 0 Then
            Width = (Extent.MaxX + Math.Abs(Extent.MinX)) / Aspect
        ElseIf Extent.MaxX < 0 AndAlso Extent.MinX < 0 Then
            Width = (Math.Abs(Extent.MinX) - Math.Abs(Extent.MaxX)) / Aspect
        End If


        rectHor = New Extent(Extent.MinX, CenterY - Width / 2, Extent.MaxX, CenterY + Width / 2)


        ' Mirror step: the current height times Aspect is the width it needs, and rectVert centres
        ' that width on CenterX while keeping the Y span.
        If Extent.MaxY >= 0 AndAlso Extent.MinY >= 0 Then
            Width = (Extent.MaxY - Extent.MinY) * Aspect
        ElseIf Extent.MaxY >= 0 AndAlso Extent.MinY < 0 Then
            Width = (Extent.MaxY + Math.Abs(Extent.MinY)) * Aspect
        ElseIf Extent.MaxY < 0 AndAlso Extent.MinY < 0 Then
            Width = (Math.Abs(Extent.MinY) - Math.Abs(Extent.MaxY)) * Aspect
        End If

        Dim rectVert As New Extent(CenterX - Width / 2, Extent.MinY, CenterX + Width / 2, Extent.MaxY)

        ' Taking the union of both candidates keeps the original area and pads the short side.
        ' Example: extent 0..100 by 0..100 on a 200×100 window, Aspect 2. rectHor is Y 25..75 and
        ' rectVert is X -50..150. The union is X -50..150 by Y 0..100, ratio 200:100.
        Extent.ExpandToInclude(rectHor)
        Extent.ExpandToInclude(rectVert)

    End Sub

    ''' <summary>
    ''' Decides orientation from the vertex with the smallest X. The edge to the following vertex
    ''' and the edge to the preceding vertex both leave that point towards larger X. If the
    ''' following edge is steeper, the ring turns clockwise with Y up. Example:
    ''' (0,0),(0,1),(1,1),(1,0),(0,0) has MinIndex 0, slope1 10000 (vertical edge), slope2 0, and
    ''' returns True. Equal slopes return False.
    ''' </summary>
    Public Shared Function IsClockwise(oPoly As Polygon) As Boolean

        Dim Xmin As Double
        Dim MinIndex As Integer
        Dim MinIndex1 As Integer
        Dim MinIndex2 As Integer
        Dim slope1 As Double
        Dim slope2 As Double
        Dim DiffX As Double

        ' Strict "<" keeps the first vertex with the minimum X, so for a closed ring index 0 wins
        ' over the identical closing coordinate.
        For i As Integer = 0 To oPoly.NumPoints - 1
            If i = 0 OrElse oPoly.Coordinates(i).X < Xmin Then
                Xmin = oPoly.Coordinates(i).X
                MinIndex = i
            End If
        Next

        ' Following neighbour. The last coordinate duplicates the first, so stepping past it
        ' continues at index 1, not 0.
        If MinIndex = oPoly.NumPoints - 1 Then
            MinIndex1 = 1 ' Zero not last
        Else
            MinIndex1 = MinIndex + 1
        End If

        ' Preceding neighbour. For index 0 the closing duplicate at NumPoints - 1 is skipped and
        ' NumPoints - 2 is used.
        If MinIndex = 0 Then
            MinIndex2 = oPoly.NumPoints - 2 ' zero equals last
        Else
            MinIndex2 = MinIndex - 1
        End If

        ' Equal X would divide by zero; adding 0.0001 turns a vertical edge into a very steep
        ' finite slope whose sign follows the Y difference.
        If oPoly.Coordinates(MinIndex1).X = oPoly.Coordinates(MinIndex).X Then
            DiffX = oPoly.Coordinates(MinIndex1).X - oPoly.Coordinates(MinIndex).X + 0.0001 ' Handle vertical lines
        Else
            DiffX = oPoly.Coordinates(MinIndex1).X - oPoly.Coordinates(MinIndex).X
        End If

        slope1 = (oPoly.Coordinates(MinIndex1).Y - oPoly.Coordinates(MinIndex).Y) / DiffX

        If oPoly.Coordinates(MinIndex2).X = oPoly.Coordinates(MinIndex).X Then
            DiffX = oPoly.Coordinates(MinIndex2).X - oPoly.Coordinates(MinIndex).X + 0.0001 ' Handle vertical lines
        Else
            DiffX = oPoly.Coordinates(MinIndex2).X - oPoly.Coordinates(MinIndex).X
        End If

        slope2 = (oPoly.Coordinates(MinIndex2).Y - oPoly.Coordinates(MinIndex).Y) / DiffX

        If slope1 > slope2 Then
            Return True ' Positive linear element is clockwise
        Else
            Return False ' the negative one is counter-clockwise
        End If
    End Function

#End Region

#Region "Lon-Lat"

    ''' <summary>
    ''' Instance-level entry points that pass their arguments unchanged to the shared overloads of
    ''' the same name.
    ''' </summary>
    Public Function Dezimalgrad2GradString_Ex(ByVal Dezimalgrad As Double, ByVal Notation As eNotationGeographischeKoordinaten, IsBreite As Boolean, IsRoundSekunde As Boolean) As String

        Return Dezimalgrad2GradString(Dezimalgrad, Notation, IsBreite, IsRoundSekunde)

    End Function
    Public Function Dezimalgrad2GradString_Ex(ByVal Dezimalgrad As Double, IsBreite As Boolean) As String

        Return Dezimalgrad2GradString(Dezimalgrad, IsBreite)

    End Function
    ''' <summary>
    ''' Formats a signed decimal degree as text in the chosen notation. The sign is shown as S/N
    ''' when IsBreite is set and as W/E otherwise, and the degree part is printed without a sign.
    ''' Values outside ±180 give an empty string; latitudes are not checked against ±90.
    ''' </summary>
    Public Shared Function Dezimalgrad2GradString(ByVal Dezimalgrad As Double, ByVal Notation As eNotationGeographischeKoordinaten, IsBreite As Boolean, IsRoundSekunde As Boolean) As String

        Dim Grad As Integer
        Dim Minute As Integer
        Dim Sekunde As Integer
        Dim Millisekunde As Decimal
        Dim Result As String

        If Not Dezimalgrad2Grad(Dezimalgrad, Grad, Minute, Sekunde, Millisekunde) Then
            Return ""
        End If

        Select Case Notation
            Case eNotationGeographischeKoordinaten.Grad_Dezimalminute

                ' Millisekunde holds sixtieths of a second, so /3600 converts it to minutes.
                ' Example: 12.5125 splits into 12°, 30', 45'', 0, giving 30.75000 minutes.
                ' Rounding to five places can reach 60, which is carried into the degree. Grad is
                ' already negative for southern or western input, so the carry subtracts there.
                ' The decimal separator of "00.00000" follows the current culture.
                Dim Minuten As Double = Math.Round(Minute + Sekunde / 60 + CDbl(Millisekunde / 3600), 5, MidpointRounding.AwayFromZero)
                If Minuten >= 60 Then
                    Minuten -= 60
                    If Dezimalgrad < 0 Then Grad -= 1 Else Grad += 1
                End If
                Result = CDbl_DE(Minuten).ToString("00.00000")

                If IsBreite Then
                    If Dezimalgrad < 0 Then
                        Return Grad * -1 & "° " & Result & "' S"
                    Else
                        Return Grad & "° " & Result & "' N"
                    End If
                Else
                    If Dezimalgrad < 0 Then
                        Return Grad * -1 & "° " & Result & "' W"
                    Else
                        Return Grad & "° " & Result & "' E"
                    End If
                End If


            Case eNotationGeographischeKoordinaten.Grad_Minute_DezimalSekunde

                If IsRoundSekunde Then
                    If Millisekunde > 30 Then
                        Sekunde += 1
                        Millisekunde = 0
                    End If
                    If Sekunde > 30 Then
                        Minute += 1
                        Sekunde = 0
                    End If
                End If
                If Minute > 59 Then
                    If Dezimalgrad < 0 Then Grad -= 1 Else Grad += 1
                    Minute = 0
                End If

                ' Seconds plus sixtieths-of-a-second divided by 60 give fractional seconds.
                ' Example: 12.5125 as latitude prints "12° 30' 45.00000'' N".
                Result = CDbl_DE(Sekunde + Millisekunde / 60).ToString("00.00000")

                If IsBreite Then
                    If Dezimalgrad < 0 Then
                        Return Grad * -1 & "° " & Minute.ToString("D2") & "' " & Result & "'' S"
                    Else
                        Return Grad & "° " & Minute.ToString("D2") & "' " & Result & "'' N"
                    End If
                Else
                    If Dezimalgrad < 0 Then
                        Return Grad * -1 & "° " & Minute.ToString("D2") & "' " & Result & "'' W"
                    Else
                        Return Grad & "° " & Minute.ToString("D2") & "' " & Result & "'' E"
                    End If
                End If

            Case eNotationGeographischeKoordinaten.Grad_Minute_Sekunde

                ' Whole-second output: more than 30 sixtieths rounds the second up, then the
                ' fraction is dropped. Example: 12.5125 gives "12° 30' 45'' N", or "12° 31' 00''
                ' N" when IsRoundSekunde pushes seconds above 30 into the minute.
                If Millisekunde > 30 Then Sekunde += 1

                Millisekunde = 0

                If IsRoundSekunde Then
                    If Sekunde > 30 Then Minute += 1
                    Sekunde = 0
                End If

                ' Carries run upward from seconds to minutes to degrees, so 59 seconds that
                ' rounded to 60 can end up as the next whole degree.
                If Sekunde > 59 Then
                    Minute += 1
                    Sekunde = 0
                End If

                If Minute > 59 Then
                    If Dezimalgrad < 0 Then Grad -= 1 Else Grad += 1
                    Minute = 0
                End If

                If IsBreite Then
                    If Dezimalgrad < 0 Then
                        Return Grad * -1 & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' S"
                    Else
                        Return Grad & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' N"
                    End If
                Else
                    If Dezimalgrad < 0 Then
                        Return Grad * -1 & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' W"
                    Else
                        Return Grad & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' E"
                    End If
                End If

            Case eNotationGeographischeKoordinaten.Dezimalgrad

                If IsBreite Then
                    If Dezimalgrad < 0 Then
                        ' Always uses a comma as decimal separator, whatever the culture's "F4"
                        ' output. Example: -8.5 as longitude gives "8,5000° W".
                        Return (Math.Round(Dezimalgrad * -1, 4)).ToString("F4").Replace(".", ",") & "° S"
                    Else
                        Return (Math.Round(Dezimalgrad, 4)).ToString("F4").Replace(".", ",") & "° N"
                    End If
                Else
                    If Dezimalgrad < 0 Then
                        Return (Math.Round(Dezimalgrad * -1, 4)).ToString("F4").Replace(".", ",") & "° W"
                    Else
                        Return (Math.Round(Dezimalgrad, 4)).ToString("F4").Replace(".", ",") & "° E"
                    End If
                End If

            Case Else
                ' Unknown notations return the signed value with no hemisphere letter.
                Return (Math.Round(Dezimalgrad, 4)).ToString("F4").Replace(".", ",")
        End Select


    End Function

    ''' <summary>
    ''' Whole-second degree/minute/second text with hemisphere letter. It follows the same rounding
    ''' and carry path as the Grad_Minute_Sekunde case without IsRoundSekunde, and returns an empty
    ''' string outside ±180.
    ''' </summary>
    Public Shared Function Dezimalgrad2GradString(ByVal Dezimalgrad As Double, IsBreite As Boolean) As String

        Dim Grad As Integer
        Dim Minute As Integer
        Dim Sekunde As Integer
        Dim Millisekunde As Decimal

        If Not Dezimalgrad2Grad(Dezimalgrad, Grad, Minute, Sekunde, Millisekunde) Then
            Return ""
        End If


        If Millisekunde > 30 Then
            Sekunde += 1
            Millisekunde = 0
        End If

        If Sekunde > 59 Then
            Minute += 1
            Sekunde = 0
        End If

        If Minute > 59 Then
            If Dezimalgrad < 0 Then Grad -= 1 Else Grad += 1
            Minute = 0
        End If


        If IsBreite Then
            If Dezimalgrad < 0 Then
                Return Grad * -1 & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' S"
            Else
                Return Grad & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' N"
            End If
        Else
            If Dezimalgrad < 0 Then
                Return Grad * -1 & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' W"
            Else
                Return Grad & "° " & Minute.ToString("D2") & "' " & Sekunde.ToString("D2") & "'' E"
            End If
        End If


    End Function


    ''' <summary>
    ''' Splits decimal degrees into degrees, minutes, seconds and sixtieths of a second, using
    ''' Decimal arithmetic. Only Grad carries the sign; the other outputs are never negative.
    ''' Between 0 and -1 Grad is 0, so callers must take the hemisphere from the original value, as
    ''' the formatters do. Outside ±180 it returns False and leaves the ByRef outputs untouched.
    ''' Example: 12.5125 gives remainder 30.75, Minute 30, then 45, Sekunde 45, Millisekunde 0.
    ''' </summary>
    Public Shared Function Dezimalgrad2Grad(ByVal Dezimalgrad As Double, ByRef Grad As Integer, ByRef Minute As Integer, ByRef Sekunde As Integer, ByRef Millisekunde As Decimal) As Boolean

        Dim Rest As Decimal
        Dim isNegative As Boolean = False
        Dim DezimalgradDec As Decimal = CDec(Dezimalgrad)

        If DezimalgradDec < -180 Or DezimalgradDec > 180 Then
            Return False
        End If

        If DezimalgradDec < 0 Then isNegative = True

        DezimalgradDec = Math.Abs(DezimalgradDec)

        Grad = CInt(Math.Floor(DezimalgradDec))

        Rest = DezimalgradDec - Grad
        Rest = Rest * 60
        Minute = CInt(Math.Floor(Rest))
        ' A remainder such as 29.9999999999 is taken as a whole minute that the arithmetic fell
        ' just short of. Minute is bumped, and Rest is set to it so the next stage starts from
        ' zero. Replacing "," with "." makes the text check work in any culture.
        If Rest.ToString.Replace(",", ".").Contains(".999999999") Then
            Minute += 1
            Rest = Minute
        End If

        Rest = Rest - Minute
        Rest = Rest * 60
        Sekunde = CInt(Math.Floor(Rest))
        If Rest.ToString.Replace(",", ".").Contains(".999999999") Then
            Sekunde += 1
            Rest = Sekunde
        End If

        Rest = Rest - Sekunde
        ' The leftover fraction of a second times 60 gives a value from 0 up to, but not
        ' including, 60, not thousandths.
        Millisekunde = Rest * 60

        If isNegative Then Grad = Grad * -1

        Return True

    End Function

    ''' <summary>
    ''' Combines parts into signed decimal degrees. The sign comes from Grad alone and the parts are
    ''' used as absolute values. A value between 0 and -1 degree therefore cannot be expressed,
    ''' because Grad 0 carries no sign. Example: (12, 30, 45, 0) gives 12 + 0.5 + 0.0125 = 12.5125.
    ''' </summary>
    Public Shared Function Grad2Dezimalgrad(Grad As Double, Optional Minute As Double = 0, Optional Sekunde As Double = 0, Optional Millisekunde As Double = 10) As Double

        Dim isNegative As Boolean = False
        Dim Dezimalgrad As Double

        If Grad < 0 Then isNegative = True

        ' Millisekunde is in sixtieths of a second: 216000 = 60 × 3600. When the caller omits it,
        ' the default of 10 adds 10/216000 degrees. The sum is rounded to 13 places.
        Dezimalgrad = Math.Round(Math.Abs(Grad) + Math.Abs(Minute) / 60 + Math.Abs(Sekunde) / 3600 + Math.Abs(Millisekunde) / 216000, 13)


        If isNegative Then
            Return Dezimalgrad * -1
        Else
            Return Dezimalgrad
        End If

    End Function

    ''' <summary>
    ''' Parses a position into X (longitude) and Y (latitude) from one of three layouts, tried in
    ''' order: WKT "POINT (x y)", "lat, lon" separated by a comma, or degree/minute/second text with
    ''' hemisphere letters. It returns True only when a layout yields both values.
    ''' </summary>
    Public Shared Function String2Dezimalgrad(GradString As String, ByRef X As Double, ByRef Y As Double) As Boolean
        Dim SplitString As String()
        Dim X1 As String
        Dim Y1 As String

        GradString = GradString.Trim.ToUpper
        ' Upper-casing first lets "point(" and "POINT(" be normalised to the single "POINT ("
        ' prefix tested next.
        GradString = GradString.Replace("POINT(", "POINT (").Trim

        If GradString = "" Then Return False

        If GradString.StartsWith("POINT (") Then
            GradString = GradString.Trim.ToUpper.Replace("POINT (", "")
            GradString = GradString.Trim.ToUpper.Replace(")", "")
            ' The values must be separated by exactly one space; any other number of parts falls
            ' through to the False below.
            SplitString = GradString.Split(" "c)

            If SplitString.Length = 2 Then
                X1 = SplitString(0).Trim.Replace(".", ",")
                Y1 = SplitString(1).Trim.Replace(".", ",")
                X1 = X1.Replace(" ", "")
                Y1 = Y1.Replace(" ", "")
                If IsNumber(X1) And IsNumber(Y1) Then
                    X = CDbl_DE(X1)
                    Y = CDbl_DE(Y1)
                    ' Out-of-range WKT values return False with Y cleared to 0, while X keeps the
                    ' parsed value. Example: "POINT (8.5 49.1)" gives X 8.5, Y 49.1 and True.
                    If X < -180 Then
                        X = X
                        Y = 0.0
                        Return False
                    End If

                    If X > 180 Then
                        X = X
                        Y = 0.0
                        Return False
                    End If

                    If Y < -90 Then
                        X = X
                        Y = 0.0
                        Return False
                    End If

                    If Y > 90 Then
                        X = X
                        Y = 0.0
                        Return False
                    End If
                    Return True
                End If
            End If

            Return False
        End If


        ' In this layout the comma separates the values, so decimals must be written with ".";
        ' they are switched to "," only after the split. Extra parts beyond two are ignored.
        SplitString = GradString.Split(","c)

        If SplitString.Length > 1 Then
            X1 = SplitString(0).Trim.Replace(".", ",")
            Y1 = SplitString(1).Trim.Replace(".", ",")
            X1 = X1.Replace(" ", "")
            Y1 = Y1.Replace(" ", "")
            If IsNumber(X1) And IsNumber(Y1) Then
                ' Order is latitude first: "49.1, 8.5" gives Y 49.1 and X 8.5. No range check is
                ' applied in this layout.
                Y = CDbl_DE(X1)
                X = CDbl_DE(Y1)
                Return True
            End If
        End If


        ' -9999 marks "not found". Each hemisphere block below replaces it only on a successful
        ' parse, and an out-of-range value is forced back to -9999 (S and W via 9999 × -1).
        X = -9999
        Y = -9999

        Dim Indexstart As Integer
        Dim Indexend As Integer

        ' The letter must come before its value: the text from the letter up to the next "''" has
        ' its ° and ' turned into "-" and its spaces removed, so "S 12° 30' 45" becomes
        ' "12-30-45". Fewer than three numeric parts leave the sentinel in place.
        If GradString.Contains("S") Then
            Indexstart = GradString.IndexOf("S")
            Indexend = GradString.IndexOf("''", Indexstart)

            If Indexend > -1 Then
                X1 = GradString.Substring(Indexstart, Indexend - Indexstart)
                X1 = X1.Replace("S", "")
                X1 = X1.Replace("°", "-")
                X1 = X1.Replace("'", "-")
                X1 = X1.Replace(" ", "")
                SplitString = X1.Split("-"c)
                If SplitString.Length > 2 Then
                    If IsNumber(SplitString(0)) And IsNumber(SplitString(1)) And IsNumber(SplitString(2)) Then
                        ' CInt keeps only whole seconds. The fixed 10 sixtieths added by
                        ' Grad2Dezimalgrad is removed again by the four-place rounding at the end.
                        ' Example: "N 49° 30' 00'' E 8° 15' 00''" gives Y 49.5 and X 8.25.
                        Y = Grad2Dezimalgrad(CInt(SplitString(0)), CInt(SplitString(1)), CInt(SplitString(2)), 10)
                        If Y > 90 Then
                            Y = 9999
                        End If
                        Y = Y * -1
                    End If
                End If
            End If
        End If

        If GradString.Contains("N") Then
            Indexstart = GradString.IndexOf("N")
            Indexend = GradString.IndexOf("''", Indexstart)

            If Indexend > -1 Then
                X1 = GradString.Substring(Indexstart, Indexend - Indexstart)
                X1 = X1.Replace("N", "")
                X1 = X1.Replace("°", "-")
                X1 = X1.Replace("'", "-")
                X1 = X1.Replace(" ", "")
                SplitString = X1.Split("-"c)
                If SplitString.Length > 2 Then
                    If IsNumber(SplitString(0)) And IsNumber(SplitString(1)) And IsNumber(SplitString(2)) Then
                        Y = Grad2Dezimalgrad(CInt(SplitString(0)), CInt(SplitString(1)), CInt(SplitString(2)), 10)
                        If Y > 90 Then
                            Y = -9999
                        End If
                    End If
                End If
            End If
        End If

        If GradString.Contains("W") Then
            Indexstart = GradString.IndexOf("W")
            Indexend = GradString.IndexOf("''", Indexstart)

            If Indexend > -1 Then
                X1 = GradString.Substring(Indexstart, Indexend - Indexstart)
                X1 = X1.Replace("W", "")
                X1 = X1.Replace("°", "-")
                X1 = X1.Replace("'", "-")
                X1 = X1.Replace(" ", "")
                SplitString = X1.Split("-"c)
                If SplitString.Length > 2 Then
                    If IsNumber(SplitString(0)) And IsNumber(SplitString(1)) And IsNumber(SplitString(2)) Then
                        X = Grad2Dezimalgrad(CInt(SplitString(0)), CInt(SplitString(1)), CInt(SplitString(2)), 10)
                        If X > 180 Then
                            X = 9999
                        End If
                        X = X * -1
                    End If
                End If
            End If
        End If

        ' "O" and "E" both mean east; when both letters appear, the "E" block runs later and its
        ' result replaces this one.
        If GradString.Contains("O") Then
            Indexstart = GradString.IndexOf("O")
            Indexend = GradString.IndexOf("''", Indexstart)

            If Indexend > -1 Then
                X1 = GradString.Substring(Indexstart, Indexend - Indexstart)
                X1 = X1.Replace("O", "")
                X1 = X1.Replace("°", "-")
                X1 = X1.Replace("'", "-")
                X1 = X1.Replace(" ", "")
                SplitString = X1.Split("-"c)
                If SplitString.Length > 2 Then
                    If IsNumber(SplitString(0)) And IsNumber(SplitString(1)) And IsNumber(SplitString(2)) Then
                        X = Grad2Dezimalgrad(CInt(SplitString(0)), CInt(SplitString(1)), CInt(SplitString(2)), 10)
                        If X > 180 Then
                            X = -9999
                        End If
                    End If
                End If
            End If
        End If

        If GradString.Contains("E") Then
            Indexstart = GradString.IndexOf("E")
            Indexend = GradString.IndexOf("''", Indexstart)

            If Indexend > -1 Then
                X1 = GradString.Substring(Indexstart, Indexend - Indexstart)
                X1 = X1.Replace("E", "")
                X1 = X1.Replace("°", "-")
                X1 = X1.Replace("'", "-")
                X1 = X1.Replace(" ", "")
                SplitString = X1.Split("-"c)
                If SplitString.Length > 2 Then
                    If IsNumber(SplitString(0)) And IsNumber(SplitString(1)) And IsNumber(SplitString(2)) Then
                        X = Grad2Dezimalgrad(CInt(SplitString(0)), CInt(SplitString(1)), CInt(SplitString(2)), 10)
                        If X > 180 Then
                            X = -9999
                        End If
                    End If
                End If
            End If
        End If

        ' Both coordinates must have left the sentinel. Results are rounded to four decimal
        ' places.
        If X <> -9999 And Y <> -9999 Then
            X = Math.Round(X, 4)
            Y = Math.Round(Y, 4)
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Parses one degree text such as "12°30'45''" into signed decimal degrees. It accepts up to
    ''' four fields: degrees, minutes, seconds and sixtieths of a second. Fields that are missing or
    ''' not numeric count as 0, and empty input returns 0. Example: "12°30'45''" becomes "12|30|45"
    ''' and gives 12.5125. A leading "-" on the degrees makes the whole result negative.
    ''' </summary>
    Public Shared Function GradString2Dezimalgrad(GradString As String) As Double
        Dim SplitString As String()
        Dim Grad As Double = 0
        Dim Minute As Double = 0
        Dim Sekunde As Double = 0
        Dim Millisekunde As Double = 0

        GradString = GradString.Trim
        ' Second marks ('' and ") are removed before single minute marks become "|". In the
        ' reverse order "''" would turn into "||" and add an empty field.
        GradString = GradString.Replace("''", "")
        GradString = GradString.Replace("""", "")
        GradString = GradString.Replace(" ", "")
        GradString = GradString.Replace(".", ",")

        ' Every common minute-mark character and the degree sign become the same "|" separator, so
        ' mixed notations split alike.
        GradString = GradString.Replace("`", "|")
        GradString = GradString.Replace("´", "|")
        GradString = GradString.Replace("′", "|")
        GradString = GradString.Replace("'", "|")

        GradString = GradString.Replace("°", "|")
        GradString = GradString.Replace(" ", "")

        If GradString = "" Then
            Return 0
        End If

        SplitString = GradString.Split("|"c)

        If SplitString.Length = 0 Then
            Return 0
        End If

        If IsNumber(SplitString(0).Trim) Then
            Grad = CDbl_DE(SplitString(0).Trim)
        End If

        If SplitString.Length > 1 Then
            If IsNumber(SplitString(1).Trim) Then
                Minute = CDbl_DE(SplitString(1).Trim)
            End If
        End If

        If SplitString.Length > 2 Then
            If IsNumber(SplitString(2).Trim) Then
                Sekunde = CDbl_DE(SplitString(2).Trim)
            End If
        End If
        If SplitString.Length > 3 Then
            If IsNumber(SplitString(3).Trim) Then
                Millisekunde = CDbl_DE(SplitString(3).Trim)
            End If
        End If

        ' Millisekunde is passed explicitly, as 0 when absent, so the optional default of
        ' Grad2Dezimalgrad is not applied here.
        Return Grad2Dezimalgrad(Grad, Minute, Sekunde, Millisekunde)

    End Function

#End Region

End Class
