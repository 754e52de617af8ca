' Converts between sheet numbers and their cells for three grids: TK25 sheets on a geographic grid
' of 10' by 6' starting at 5°50' E and 55.1° N, and LAEA cells of 10 km and 1 km whose numbers
' pack easting and northing indices behind a leading 10 or 1. Each Get...Num function turns a
' coordinate into a number, and the matching Get...Extent function turns that number back into its
' cell. GetLAEAExtent parses a lettered label into one of these decoders, and
' GetRasterItemTKOrLAEA wraps an extent as a four-corner raster item. GetRasterValue and
' GetRasterQuadrant split a cell into quarters through GetChildRaster, which shrinks the extent it
' is given in place.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.clsCoordinateSystems
Imports NORNERIO.Standard.GIS.clsGeometrieFunctions
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports NetTopologySuite.Geometries
Imports OpenLocationCode
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms

Public Class clsRasterFunctions
    ''' <summary>
    ''' Returns Nothing for a missing extent or when building or checking the item throws. The
    ''' corners run clockwise from the north-west: 1 = (MinX, MaxY), 2 = (MaxX, MaxY), 3 = (MaxX,
    ''' MinY), 4 = (MinX, MinY).
    ''' </summary>
    Public Shared Function GetRasterItemTKOrLAEA(Value As String, Extent As Extent, IsLAEARaster As Boolean) As clsRasterItem
        Dim RasterItem As New clsRasterItem()

        Try
            If Extent Is Nothing Then Return Nothing

            With RasterItem
                .Name = Value
                .Value = Value
                .X1 = Extent.MinX
                .X2 = Extent.MaxX
                .X3 = Extent.MaxX
                .X4 = Extent.MinX
                .Y1 = Extent.MaxY
                .Y2 = Extent.MaxY
                .Y3 = Extent.MinY
                .Y4 = Extent.MinY

                ' The flag selects both the projection string and the raster system identity. No
                ' reprojection happens here, so the extent must already be in that system's
                ' coordinates.
                If IsLAEARaster Then
                    .PROJ4 = Proj4_LAEA
                    .RasterSystemGUID = "F03D4475-DBE3-4B01-94E4-11175C754D3F"
                    .RasterSystemName = "ETRS-LAEA Raster (Deutschland, 10 km)"
                Else
                    .PROJ4 = Proj4_TK25
                    .RasterSystemGUID = "C68DBA3A-5072-4818-82C0-570591084306"
                    .RasterSystemName = "TK 25 Deutschland"
                End If
            End With

            RasterItem.CheckRaster()
            Return RasterItem
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Die groesse der Kartenblaetter betraegt 10' longitude und 6' latitude,
    ''' d.h. fuer die zehn Zahlen zwischen 0 und 9 muss eine Einheit von 1' longitude und 36" latitude
    ''' eingesetzt werden. Wieviel Kilometer oder Meter entsprechen dann 1' oder 36" ?
    ''' Das Mass 1' bedeutet ein Winkel von 60 Bogenmin. Ein Bogenminut in Kilometer misst
    ''' soviel wie 60 Seemeilen (nautischen Meilen) bzw. 1.852 Kilometer. 
    ''' Foerderungsvermessung Teil: 1 von Kurt Schnaedelbach S.35
    ''' </summary>
    ''' <param name="GeoX">Geografischer Wert der X-Achse(Longitude)</param>
    ''' <param name="GeoY">Geografischer Wert der Y-Achse(Latitude)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetTK25Num(GeoX As Double, GeoY As Double) As Integer
        Dim XStart As Double = 5.833333333333333 '5 Grad + 50'
        Dim XAbstand As Double
        Dim X As Integer
        Dim YStart As Double = 55.1
        Dim YAbstand As Double

        ' Non-finite inputs return 0, the value this function uses for "no sheet".
        If Double.IsNegativeInfinity(GeoX) Then Return 0
        If Double.IsNegativeInfinity(GeoY) Then Return 0
        If Double.IsNaN(GeoX) Then Return 0
        If Double.IsNaN(GeoY) Then Return 0
        If Double.IsPositiveInfinity(GeoX) Then Return 0
        If Double.IsPositiveInfinity(GeoY) Then Return 0

        If GeoX < XStart Then Return 0
        If GeoY > YStart Then Return 0

        XAbstand = GeoX - XStart
        ' Columns are 10' wide and numbered from 1; rows are 0.1° high and numbered from 9 at
        ' 55.1°. Example: (7.1, 51.05) gives column floor(1.2667 / 0.16667) + 1 = 8 and row
        ' floor(4.05 / 0.1) + 9 = 49, so sheet 4908.
        X = CInt(Math.Floor(XAbstand / (10.0 / 60.0))) + 1
        YAbstand = YStart - GeoY
        Dim Y As Integer = CInt(Math.Floor(YAbstand / (6.0 / 60.0))) + 9

        ' The number is row * 100 + column, so its last two digits are always the column.
        If X > 59 Then Return 0
        If Y > 88 Then Return 0
        If (Y * 100 + X) < 100 Then Return 0
        If (Y * 100 + X) > 10000 Then Return 0

        Return Y * 100 + X
    End Function

    Public Shared Function GetLAEA1Num(LAEAX As Double, LAEAY As Double) As Integer
        ' Both values must have exactly seven integer digits in metres, which keeps each kilometre
        ' index at four digits.
        If LAEAX < 1000000 OrElse LAEAX > 9999999 Then Return 0
        If LAEAY < 1000000 OrElse LAEAY > 9999999 Then Return 0

        Dim XAbstand As Integer = CInt(Math.Floor(LAEAX / 1000))
        Dim YAbstand As Integer = CInt(Math.Floor(LAEAY / 1000))
        ' Example: (4321500, 3210700) gives 100000000 + 4321 * 10000 + 3210 = 143213210;
        ' GetLAEA1Extent reverses this.
        Return 100000000 + XAbstand * 10000 + YAbstand
    End Function

    Public Shared Function GetLAEA10Num(LAEAX As Double, LAEAY As Double) As Integer
        If LAEAX < 1000000 OrElse LAEAX > 9999999 Then Return 0
        If LAEAY < 1000000 OrElse LAEAY > 9999999 Then Return 0

        Dim XAbstand As Integer = CInt(Math.Floor(LAEAX / 10000))
        Dim YAbstand As Integer = CInt(Math.Floor(LAEAY / 10000))
        ' Indices are in 10 km steps with three digits each. Example: (4321500, 3210700) gives
        ' 10000000 + 432 * 1000 + 321 = 10432321.
        Return 10000000 + XAbstand * 1000 + YAbstand
    End Function

    Public Shared Function GetTK25Extent(TK25Num As Integer) As Extent
        Dim XStart As Double = 5.833333333333333
        Dim YStart As Double = 55.1

        Try
            ' Only three- or four-digit numbers are accepted. Text that fails to parse, such as a
            ' leading minus sign, ends in the catch and returns Nothing.
            If TK25Num.ToString.Length < 3 Then Return Nothing
            If TK25Num.ToString.Length > 4 Then Return Nothing

            Dim TKY, TKX As Integer

            ' The last two digits are the column (held in TKY), and the leading one or two digits
            ' are the row (held in TKX).
            If TK25Num.ToString.Length = 3 Then
                TKY = CInt(TK25Num.ToString.Substring(1, 2))
                TKX = CInt(TK25Num.ToString.Substring(0, 1))
            Else
                TKY = CInt(TK25Num.ToString.Substring(2, 2))
                TKX = CInt(TK25Num.ToString.Substring(0, 2))
            End If

            ' Inverts GetTK25Num. Sheet 4908 spans X 7.0 to 7.1667 and Y 55.1 - 41 * 0.1 = 51.0 to
            ' 51.1.
            Dim X1 As Double = XStart + (TKY - 1) * (10.0 / 60.0)
            Dim X2 As Double = X1 + (10.0 / 60.0)
            Dim Y1 As Double = YStart - (TKX - 8) * (6.0 / 60.0)
            Dim Y2 As Double = Y1 + (6.0 / 60.0)

            Return New Extent(X1, Y1, X2, Y2)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Public Shared Function GetLAEA10Extent(LAEA10Num As Long) As Extent
        Dim LAEAX1, LAEAX2, LAEAY1, LAEAY2 As Double
        LAEAX1 = 0
        LAEAX2 = 0
        LAEAY1 = 0
        LAEAY2 = 0

        Try
            ' Only eight-digit numbers starting with 10 pass, which is the form GetLAEA10Num
            ' produces.
            If LAEA10Num < 10000000 Then Return Nothing
            If LAEA10Num > 10999999 Then Return Nothing


            ' Characters 2-4 hold the easting and 5-7 the northing, both in 10 km units. 10432321
            ' yields X 4320000-4330000 and Y 3210000-3220000.
            Dim TKX As Integer = CInt(LAEA10Num.ToString.Substring(2, 3))
            Dim TKY As Integer = CInt(LAEA10Num.ToString.Substring(5, 3))
            LAEAX1 = TKX * 10000
            LAEAX2 = LAEAX1 + 10000
            LAEAY1 = TKY * 10000
            LAEAY2 = LAEAY1 + 10000

            Return New Extent(LAEAX1, LAEAY1, LAEAX2, LAEAY2)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function GetLAEA1Extent(LAEA1Num As Long) As Extent
        Dim LAEAX1, LAEAX2, LAEAY1, LAEAY2 As Double
        LAEAX1 = 0
        LAEAX2 = 0
        LAEAY1 = 0
        LAEAY2 = 0

        Try
            If LAEA1Num < 100000000 Then Return Nothing
            If LAEA1Num > 199999999 Then Return Nothing

            ' Characters 1-4 and 5-8 hold easting and northing in km. 143213210 yields X
            ' 4321000-4322000 and Y 3210000-3211000.
            Dim TKX As Integer = CInt(LAEA1Num.ToString.Substring(1, 4))
            Dim TKY As Integer = CInt(LAEA1Num.ToString.Substring(5, 4))
            LAEAX1 = TKX * 1000
            LAEAX2 = LAEAX1 + 1000
            LAEAY1 = TKY * 1000
            LAEAY2 = LAEAY1 + 1000

            Return New Extent(LAEAX1, LAEAY1, LAEAX2, LAEAY2)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function GetLAEAExtent(LAEA As String) As Extent
        Dim TMP As String = ""
        TMP = LAEA.Trim.ToUpper
        ' The letters E, S, W, N and O are removed wherever they occur, so "e432n321" becomes
        ' "432321".
        TMP = TMP.Replace("E", "").Replace("S", "").Replace("W", "").Replace("N", "").Replace("O", "")

        If Not IsNumeric(TMP) Then Return Nothing
        ' Eight digits get a leading 1 and go to the 1 km decoder; six digits get a leading 10 and
        ' go to the 10 km decoder. Seven digits, or fewer than six, fall below those decoders'
        ' ranges and return Nothing.
        If TMP.Length > 6 Then
            Return GetLAEA1Extent(CLng("1" & TMP))
        Else
            Return GetLAEA10Extent(CLng("10" & TMP))
        End If
    End Function

    ''' <summary>
    ''' Sucht anhand der Raster-Extent alle untergeoerdneten Raster 
    ''' bis der angegebene Raster-Level erreicht ist und gibt dann den Wert fuer die Koordinate zurueck
    ''' </summary>
    ''' <param name="X">X-Koordinate</param>
    ''' <param name="Y">Y-Koordinate</param>
    ''' <param name="RasterExtent">Extent der Rasterzelle</param>
    ''' <param name="RasterLength">Gewuenschte Anzahl der Stellen (Rasterlevel)</param>
    ''' <returns>Wert fuer den gewuenschten Rasterlevel</returns>
    ''' <remarks></remarks>
    Public Shared Function GetRasterValue(X As Double, Y As Double, RasterExtent As Extent, RasterLength As Integer) As Integer
        Dim sbValue As New StringBuilder
        Dim Value As Integer

        Try
            If RasterExtent Is Nothing Then Return 0

            ' Works on a copy because GetChildRaster shrinks the extent it receives, so the
            ' caller's extent stays unchanged.
            Dim WorkExtent As New Extent(RasterExtent.MinX, RasterExtent.MinY, RasterExtent.MaxX, RasterExtent.MaxY)

            ' Each pass appends one quadrant digit and narrows WorkExtent to that quadrant.
            ' Example: extent 0-8 by 0-8, point (5, 7), length 2. The first pass picks 2, leaving
            ' 4-8 by 4-8, and the second picks 1, giving 21. A RasterLength of zero or less still
            ' yields one digit.
            Do
                Value = GetChildRaster(WorkExtent, X, Y)
                If Value = 0 Then Exit Do

                sbValue.Append(Value.ToString)
                If sbValue.Length >= RasterLength Then Exit Do
            Loop

            ' Empty text returns 0. If the digits exceed Integer range, CInt throws and the catch
            ' also returns 0.
            If Not IsNumeric(sbValue.ToString) Then Return 0

            Return CInt(sbValue.ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Shared Function GetRasterQuadrant(X As Double, Y As Double, RasterExtent As Extent) As Integer
        Dim Value As Integer

        Try
            If RasterExtent Is Nothing Then Return 0

            ' Copies the extent as GetRasterValue does, so only one level is read.
            Dim WorkExtent As New Extent(RasterExtent.MinX, RasterExtent.MinY, RasterExtent.MaxX, RasterExtent.MaxY)
            Value = GetChildRaster(WorkExtent, X, Y)

            Return Value
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Ermittelt die Untergeordnete Rasterzelle. Die einzelnen Quadraten sind von 1 bis 4 durchnummeriert, beginnend in der linken
    ''' oberen Ecke und zeilenweise nummeriert (1 = NW, 2 = NO, 3 = SW, 4 = SO).
    ''' </summary>
    ''' <param name="RasterExtent">Extent der Rasterzelle</param>
    ''' <param name="X">X-Koordinate</param>
    ''' <param name="Y">Y-Koordinate</param>
    ''' <returns>Die Untergeordnete Rasterzelle im Bereich 1-4. 0 (Null) ist ein fehler Wert.</returns>
    ''' <remarks></remarks>
    Private Shared Function GetChildRaster(ByRef RasterExtent As Extent, X As Double, Y As Double) As Integer
        Dim DiffX, DiffY As Double

        Dim RasterCenter As Coordinate = RasterExtent.Center

        Dim XNW, YNW, XNO, YNO, XSW, YSW, XSO, YSO As Double
        Dim Distanz As Double = 0
        Dim ShortestDistance As Double = -1
        Dim Quadrant As Integer = 0

        Try
            If RasterExtent Is Nothing Then Return 0

            ' Each quadrant centre lies halfway between the cell centre and the outer edges. For
            ' 0-8 by 0-8 they are NW (2, 6), NO (6, 6), SW (2, 2) and SO (6, 2).
            XNW = (RasterExtent.MinX + RasterCenter.X) / 2
            XNO = (RasterExtent.MaxX + RasterCenter.X) / 2
            XSW = XNW
            XSO = XNO

            YNW = (RasterExtent.MaxY + RasterCenter.Y) / 2
            YSW = (RasterExtent.MinY + RasterCenter.Y) / 2
            YNO = YNW
            YSO = YSW

            ' Picks the quadrant whose centre is nearest the point, so points outside the extent
            ' still get the nearest quadrant. The strict comparison keeps the lower number on
            ' ties, so a point exactly at the centre gets 1.
            For I As Integer = 1 To 4
                Select Case I
                    Case 1 : DiffX = XNW - X : DiffY = YNW - Y
                    Case 2 : DiffX = XNO - X : DiffY = YNO - Y
                    Case 3 : DiffX = XSW - X : DiffY = YSW - Y
                    Case 4 : DiffX = XSO - X : DiffY = YSO - Y
                End Select

                DiffX *= DiffX
                DiffY *= DiffY

                Distanz = Math.Sqrt(DiffX + DiffY)

                If (Quadrant = 0) Or (Distanz < ShortestDistance) Then
                    Quadrant = I
                    ShortestDistance = Distanz
                End If
            Next

            ' Shrinks the passed extent in place to the chosen quadrant, which lets GetRasterValue
            ' descend level by level.
            Select Case Quadrant
                Case 1 : RasterExtent.SetValues(RasterExtent.MinX, RasterCenter.Y, RasterCenter.X, RasterExtent.MaxY)
                Case 2 : RasterExtent.SetValues(RasterCenter.X, RasterCenter.Y, RasterExtent.MaxX, RasterExtent.MaxY)
                Case 3 : RasterExtent.SetValues(RasterExtent.MinX, RasterExtent.MinY, RasterCenter.X, RasterCenter.Y)
                Case 4 : RasterExtent.SetValues(RasterCenter.X, RasterExtent.MinY, RasterExtent.MaxX, RasterCenter.Y)
            End Select


            Return Quadrant

        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
