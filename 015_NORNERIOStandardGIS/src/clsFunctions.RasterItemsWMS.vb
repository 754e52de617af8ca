' Builds raster cells (clsRasterItem) for the TK25 sheet grid and the LAEA grids from a bounding
' box, a single point or a Bundesland enum value, and turns them into DotSpatial feature sets with
' attribute columns; it also loads WMS capabilities. On the bounding-box path, GetTK25Nums numbers
' the four corners, takes the row and column ranges they span and lists every sheet number in
' between, which GetTK25Item then turns into corner coordinates. The feature builders copy each
' item's polygon, or the child polygons named by codes from GetAllRasterValues, fill the attribute
' row and reproject when the requested PROJ4 differs from the grid's own system. The WMS functions
' complete a GetCapabilities URL and try version 1.1.1 before 1.3.0.
Imports System.Net
Imports System.Text
Imports BruTile.Wms
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports NetTopologySuite.Operation.Polygonize
Imports OpenLocationCode

Partial Public Class clsFunctions

    ''' <summary>
    ''' Returns the TK25 sheet numbers (row * 100 + column) covering the box given in the PROJ4
    ''' system. Each of the four corners is numbered separately and only the smallest and largest
    ''' row and column are kept, so the result is the full rectangle of sheets between them.
    ''' </summary>
    Public Function GetTK25Nums(xMin As Double, yMin As Double, xMax As Double, yMax As Double, PROJ4 As String) As List(Of Integer)
        Dim EPSG As Integer = 0
        Dim TK25list As New List(Of Integer)
        Dim iKachelMIN As Integer = 0
        Dim jKachelMIN As Integer = 0
        Dim iKachelMAX As Integer = 0
        Dim jKachelMAX As Integer = 0

        Dim tmpTK25 As Integer = 0
        Dim itmp As Integer = 0
        Dim jtmp As Integer = 0

        ' Every corner is reprojected to EPSG 4258 unless the input already is EPSG 4258, because
        ' GetTK25Num is fed the corner coordinates in that system.
        EPSG = CoordSys.GetEPSGFromProj4String(PROJ4)

        'minimale Koordinaten
        Dim tmpx As Double = xMin
        Dim tmpy As Double = yMin

        'Punkt reprojezieren
        If EPSG <> 4258 Then
            ' A failed reprojection of any corner aborts the whole call with the still-empty list,
            ' not a partial one.
            If Proj.ProjectPoint(tmpx, tmpy, EPSG, 4258) = False Then Return TK25list
        End If

        'TK25 berechnen
        tmpTK25 = clsRasterFunctions.GetTK25Num(tmpx, tmpy)
        ' A sheet number of 0 is replaced by fixed row/column values that differ per corner, so an
        ' unnumbered corner widens the range toward that corner instead of leaving the bounds at
        ' zero.
        If tmpTK25 = 0 Then
            '... zu weit nördlich
            itmp = 88 : jtmp = 1
        Else
            ' Three-digit numbers have a one-digit row and four-digit numbers a two-digit row; the
            ' rest is the column. For example, 925 splits into row 9 and column 25, and 3825 into
            ' row 38 and column 25. The string parts are converted implicitly to Integer on
            ' assignment.
            If tmpTK25 < 1000 Then
                itmp = tmpTK25.ToString.Substring(0, 1)
                jtmp = tmpTK25.ToString.Substring(1)
            Else
                itmp = tmpTK25.ToString.Substring(0, 2)
                jtmp = tmpTK25.ToString.Substring(2)
            End If
        End If
        ' Despite the names, iKachelMIN/MAX track the column (jtmp) and jKachelMIN/MAX track the
        ' row (itmp); the first corner seeds both bounds.
        iKachelMIN = jtmp : iKachelMAX = jtmp
        jKachelMIN = itmp : jKachelMAX = itmp
        'Ende minimale Koordinaten
        '--------------------------------------------------------
        tmpx = xMin
        tmpy = yMax

        'Punkt reprojezieren
        If EPSG <> 4258 Then
            If Proj.ProjectPoint(tmpx, tmpy, EPSG, 4258) = False Then Return TK25list
        End If

        'TK25 berechnen
        tmpTK25 = clsRasterFunctions.GetTK25Num(tmpx, tmpy)
        If tmpTK25 = 0 Then
            '... zu weit nördlich
            itmp = 9 : jtmp = 1
        Else
            If tmpTK25 < 1000 Then
                itmp = tmpTK25.ToString.Substring(0, 1)
                jtmp = tmpTK25.ToString.Substring(1)
            Else
                itmp = tmpTK25.ToString.Substring(0, 2)
                jtmp = tmpTK25.ToString.Substring(2)
            End If
        End If

        ' The remaining corners only widen the bounds, so the corner order does not affect the
        ' result.
        If jtmp < iKachelMIN Then iKachelMIN = jtmp
        If itmp < jKachelMIN Then jKachelMIN = itmp
        If jtmp > iKachelMAX Then iKachelMAX = jtmp
        If itmp > jKachelMAX Then jKachelMAX = itmp
        '--------------------------------------------------------
        tmpx = xMax
        tmpy = yMax

        'Punkt reprojezieren
        If EPSG <> 4258 Then
            If Proj.ProjectPoint(tmpx, tmpy, EPSG, 4258) = False Then Return TK25list
        End If

        'TK25 berechnen
        tmpTK25 = clsRasterFunctions.GetTK25Num(tmpx, tmpy)
        If tmpTK25 = 0 Then
            '... zu weit nördlich
            itmp = 9 : jtmp = 56
        Else
            If tmpTK25 < 1000 Then
                itmp = tmpTK25.ToString.Substring(0, 1)
                jtmp = tmpTK25.ToString.Substring(1)
            Else
                itmp = tmpTK25.ToString.Substring(0, 2)
                jtmp = tmpTK25.ToString.Substring(2)
            End If
        End If

        If jtmp < iKachelMIN Then iKachelMIN = jtmp
        If itmp < jKachelMIN Then jKachelMIN = itmp
        If jtmp > iKachelMAX Then iKachelMAX = jtmp
        If itmp > jKachelMAX Then jKachelMAX = itmp
        '--------------------------------------------------------
        tmpx = xMax
        tmpy = yMin

        'Punkt reprojezieren
        If EPSG <> 4258 Then
            If Proj.ProjectPoint(tmpx, tmpy, EPSG, 4258) = False Then Return TK25list
        End If

        'TK25 berechnen
        tmpTK25 = clsRasterFunctions.GetTK25Num(tmpx, tmpy)
        If tmpTK25 = 0 Then
            '... zu weit nördlich
            itmp = 88 : jtmp = 56
        Else
            If tmpTK25 < 1000 Then
                itmp = tmpTK25.ToString.Substring(0, 1)
                jtmp = tmpTK25.ToString.Substring(1)
            Else
                itmp = tmpTK25.ToString.Substring(0, 2)
                jtmp = tmpTK25.ToString.Substring(2)
            End If
        End If

        If jtmp < iKachelMIN Then iKachelMIN = jtmp
        If itmp < jKachelMIN Then jKachelMIN = itmp
        If jtmp > iKachelMAX Then iKachelMAX = jtmp
        If itmp > jKachelMAX Then jKachelMAX = itmp
        '--------------------------------------------------------
        If (iKachelMAX - iKachelMIN) * (jKachelMAX - jKachelMIN) > 2000 Then
            Return TK25list
        End If

        ' The outer loop runs over columns and the inner loop over rows. With rows 38 to 39 and
        ' columns 25 to 27 the list is 3825, 3925, 3826, 3926, 3827, 3927.
        For I = iKachelMIN To iKachelMAX
            For J = jKachelMIN To jKachelMAX
                TK25list.Add(J * 100 + I)
            Next J
        Next I

        Return TK25list

    End Function

    ''' <summary>
    ''' Turns the LAEA1 cell codes for the box into items, skipping codes for which GetLAEA1Item
    ''' returns Nothing, so the result can be shorter than the code list.
    ''' </summary>
    Public Function GetLAEA1Items(xMin As Double, yMin As Double, xMax As Double, yMax As Double, PROJ4 As String) As List(Of clsRasterItem)
        Dim lLAEAlist As List(Of Integer)
        Dim liRasterItems As New List(Of clsRasterItem)
        Dim oItem As clsRasterItem

        lLAEAlist = GetLAEA1CellCodes(xMin, yMin, xMax, yMax, PROJ4)

        For Each iLAEA In lLAEAlist
            oItem = GetLAEA1Item(iLAEA)
            If oItem Is Nothing Then Continue For
            liRasterItems.Add(oItem)
        Next

        Return liRasterItems

    End Function

    ''' <summary>
    ''' Same as GetLAEA1Items, but for the LAEA10 grid via GetLAEA10CellCodes and GetLAEA10Item.
    ''' </summary>
    Public Function GetLAEA10Items(xMin As Double, yMin As Double, xMax As Double, yMax As Double, PROJ4 As String) As List(Of clsRasterItem)
        Dim lLAEAlist As List(Of Integer)
        Dim liRasterItems As New List(Of clsRasterItem)
        Dim oItem As clsRasterItem

        lLAEAlist = GetLAEA10CellCodes(xMin, yMin, xMax, yMax, PROJ4)

        For Each iLAEA In lLAEAlist
            oItem = GetLAEA10Item(iLAEA)
            If oItem Is Nothing Then Continue For
            liRasterItems.Add(oItem)
        Next

        Return liRasterItems

    End Function

    ''' <summary>
    ''' Builds one item per TK25 number listed by clsBundesland for the given state, dropping
    ''' numbers that GetTK25Item rejects.
    ''' </summary>
    Public Function GetTK25Items(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As List(Of clsRasterItem)

        Dim oRasterlist As New List(Of clsRasterItem)
        Dim oTK25 As clsRasterItem
        Dim oBundesland As New clsBundesland(Bundesland)


        For Each iTK25 In oBundesland.TK25RasterNums
            oTK25 = GetTK25Item(iTK25)
            If oTK25 Is Nothing Then Continue For
            oRasterlist.Add(oTK25)
        Next

        Return oRasterlist

    End Function

    ''' <summary>
    ''' Bounding-box variant: the sheet numbers come from GetTK25Nums, so an empty result can also
    ''' mean a failed reprojection or a box over the size limit.
    ''' </summary>
    Public Function GetTK25Items(xMin As Double, yMin As Double, xMax As Double, yMax As Double, PROJ4 As String) As List(Of clsRasterItem)
        Dim lTK25list As List(Of Integer)
        Dim liRasterItems As New List(Of clsRasterItem)
        Dim oItem As clsRasterItem

        lTK25list = GetTK25Nums(xMin, yMin, xMax, yMax, PROJ4)

        For Each iTK25 In lTK25list
            oItem = GetTK25Item(iTK25)
            If oItem Is Nothing Then Continue For
            liRasterItems.Add(oItem)
        Next

        Return liRasterItems

    End Function

    ''' <summary>
    ''' Finds the single TK25 sheet containing a point given in the PROJ4 system; returns Nothing if
    ''' reprojection fails or the number is outside the range GetTK25Item accepts.
    ''' </summary>
    Public Function GetTK25Item(X As Double, Y As Double, PROJ4 As String) As clsRasterItem
        Dim EPSG As Integer = 0
        Dim i As Integer

        EPSG = CoordSys.GetEPSGFromProj4String(PROJ4)

        'Punkt reprojezieren
        If EPSG <> 4258 Then
            If Proj.ProjectPoint(X, Y, EPSG, 4258) = False Then Return Nothing
        End If

        'TK25 berechnen
        i = clsRasterFunctions.GetTK25Num(X, Y)

        ' A point with no sheet (number 0) is rejected here by the range check in GetTK25Item.
        ' CheckRaster runs again on the item that GetTK25Item has already checked.
        Dim oItem As clsRasterItem = GetTK25Item(i)
        If oItem Is Nothing Then Return Nothing
        oItem.CheckRaster()
        Return oItem

    End Function

    ''' <summary>
    ''' Computes the sheet's four corners in degrees from its number. Columns start at xMaxD and are
    ''' 10/60 degree wide; rows count southward from yMinD and are 6/60 degree high.
    ''' </summary>
    Public Function GetTK25Item(TK25 As Integer) As clsRasterItem
        Dim oItem As clsRasterItem = Nothing

        ' Numbers below 100 or above 9999 cannot be split into a row and a two-digit column and
        ' are rejected.
        If TK25 < 100 Or TK25 > 9999 Then Return Nothing

        Dim xMaxD As Double = 5.833333333333333
        Dim yMinD As Double = 55.1

        ' _Data is created on first use and kept on the instance for the sheet-name lookup.
        If _Data Is Nothing Then _Data = New clsData
        oItem = New clsRasterItem

        With oItem
            .PROJ4 = clsCoordinateSystems.Proj4_TK25
            .Name = _Data.GetTK25Name(TK25)
            .RasterSystemGUID = "C68DBA3A-5072-4818-82C0-570591084306"
            .RasterSystemName = "TK 25 Deutschland"
            .Value = TK25.ToString

            'Kachelnummery bestimmen
            Dim KX As String
            Dim KY As String
            ' The last two digits are always the column; the row is the first one or two digits
            ' depending on the length. Left/Right receive the Integer through implicit string
            ' conversion.
            KY = Microsoft.VisualBasic.Right(TK25, 2)

            If CStr(TK25).Length = 4 Then
                KX = Microsoft.VisualBasic.Left(TK25, 2)
            Else
                KX = Microsoft.VisualBasic.Left(TK25, 1)
            End If

            ' The item is discarded (Nothing is returned) if either part is not numeric.
            If Not BaseClasses.clsGlobalFunctions.IsNumber(KY) Or Not BaseClasses.clsGlobalFunctions.IsNumber(KX) Then Return Nothing

            ' Worked example for 3825 (KX 38, KY 25): X1 = X4 = 5.8333 + 24 * 10/60 = 9.8333 and
            ' X2 = X3 = 10.0, so corners 1 and 4 are on the west edge and 2 and 3 on the east
            ' edge.
            .X1 = xMaxD + (CInt(KY) - 1) * (10 / 60)
            .X2 = xMaxD + CInt(KY) * (10 / 60)
            .X3 = xMaxD + CInt(KY) * (10 / 60)
            .X4 = xMaxD + (CInt(KY) - 1) * (10 / 60)
            ' For row 38: Y1 = Y2 = 55.1 - 29 * 0.1 = 52.2 and Y3 = Y4 = 52.1, so corners 1 and 2
            ' form the north edge and 3 and 4 the south edge.
            .Y1 = yMinD - (CInt(KX) - 9) * (6 / 60)
            .Y2 = yMinD - (CInt(KX) - 9) * (6 / 60)
            .Y3 = yMinD - (CInt(KX) - 8) * (6 / 60)
            .Y4 = yMinD - (CInt(KX) - 8) * (6 / 60)

        End With

        oItem.CheckRaster()
        Return oItem

    End Function

    ''' <summary>
    ''' Converts polygon geometries to their boundary lines via PolygonToLineString. A MultiPolygon
    ''' becomes a MultiLineString with one line per member, line geometries pass through unchanged,
    ''' and any other type or Nothing gives Nothing.
    ''' </summary>
    Public Function GeometryToLine(Geometry As Geometry) As Geometry

        Dim oPoly As Polygon
        Dim oMPoly As MultiPolygon
        Dim loLineStrings() As LineString = Nothing

        If TypeOf (Geometry) Is MultiPolygon Then
            oMPoly = Geometry
            ' ReDim Preserve on the still-Nothing array just allocates it; an empty MultiPolygon
            ' gives a zero-length array and thus an empty MultiLineString.
            ReDim Preserve loLineStrings(oMPoly.Count - 1)
            For i = 0 To oMPoly.Count - 1
                oPoly = oMPoly.Item(i)
                loLineStrings(i) = PolygonToLineString(oPoly)
            Next
            Return Factory.CreateMultiLineString(loLineStrings)
        ElseIf TypeOf (Geometry) Is Polygon Then
            oPoly = Geometry
            Return PolygonToLineString(oPoly)
        ElseIf TypeOf (Geometry) Is MultiLineString Then
            Return Geometry
        ElseIf TypeOf (Geometry) Is LineString Then
            Return Geometry
        ElseIf TypeOf (Geometry) Is Geometry Then
            Return Nothing
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns every child-cell code of the given depth: each level appends one digit 1 to 4 to
    ''' every code. Depth 1 gives 1, 2, 3, 4; depth 2 gives 16 codes from 11 to 44; depth n gives
    ''' 4^n codes. A depth of 0 or less gives an empty list.
    ''' </summary>
    Public Function GetAllRasterValues(RasterLength As Integer) As List(Of Integer)
        Dim liOut As New List(Of Integer)
        Try
            ' At depth 10 and beyond, appended codes can exceed the Integer range. The conversion
            ' then throws inside AddRasterStepValues, whose empty Catch leaves only the codes
            ' added before that point.
            For z = 1 To RasterLength
                AddRasterStepValues(liOut)
            Next
            Return liOut
        Catch ex As Exception
            Return liOut
        End Try
    End Function

    ''' <summary>
    ''' Replaces the list's content in place with the next level of codes; the caller's list object
    ''' is modified, not swapped.
    ''' </summary>
    Private Sub AddRasterStepValues(ByRef oItems As List(Of Integer))
        Try
            Dim liValues As New List(Of Integer)

            ' The first level is seeded directly, since there is no shorter code to extend.
            If oItems.Count = 0 Then
                oItems.Add(1)
                oItems.Add(2)
                oItems.Add(3)
                oItems.Add(4)
            Else
                For Each it In oItems
                    liValues.Add(it)
                Next

                ' The old codes are copied to liValues first because oItems is cleared and
                ' refilled while they are still needed.
                oItems.Clear()
                For Each v In liValues
                    ' The digit is appended as text and the resulting string is converted
                    ' implicitly to Integer when added, so 12 becomes 121, 122, 123 and 124.
                    oItems.Add((v.ToString & "1"))
                    oItems.Add((v.ToString & "2"))
                    oItems.Add((v.ToString & "3"))
                    oItems.Add((v.ToString & "4"))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds LAEA1 items for the state's cell codes from clsBundesland, skipping codes
    ''' GetLAEA1Item rejects.
    ''' </summary>
    Public Function GetLAEA1Items(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As List(Of clsRasterItem)

        Dim oRasterlist As New List(Of clsRasterItem)
        Dim oLAEA As clsRasterItem
        Dim oBundesland As New clsBundesland(Bundesland)

        For Each iLAEA In oBundesland.LAEA1CellCodes
            oLAEA = GetLAEA1Item(iLAEA)
            If oLAEA Is Nothing Then Continue For
            oRasterlist.Add(oLAEA)
        Next

        Return oRasterlist

    End Function

    ''' <summary>
    ''' LAEA10 counterpart of GetLAEA1Items for a Bundesland.
    ''' </summary>
    Public Function GetLAEA10Items(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As List(Of clsRasterItem)

        Dim oRasterlist As New List(Of clsRasterItem)
        Dim oLAEA As clsRasterItem
        Dim oBundesland As New clsBundesland(Bundesland)


        For Each iLAEA In oBundesland.LAEA10CellCodes
            oLAEA = GetLAEA10Item(iLAEA)
            If oLAEA Is Nothing Then Continue For
            oRasterlist.Add(oLAEA)
        Next

        Return oRasterlist

    End Function

    ''' <summary>
    ''' Builds a feature set with Name and Value columns, holding one LAEA10 cell polygon per cell
    ''' code of the state. Any exception during the build returns Nothing instead of a partial
    ''' layer.
    ''' </summary>
    Public Function GetLAEA10Features(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender, PROJ4 As String) As FeatureSet

        Dim oLayer As New FeatureSet
        Dim oGeoJson As Geometry
        Dim oIFeature As IFeature
        Dim oRasterItem As clsRasterItem
        Dim EPSGSource As clsCoordinateSystem = Nothing
        Dim EPSGTarget As clsCoordinateSystem = Nothing
        Dim EPSGDif As Boolean = False
        EPSGSource = New clsCoordinateSystem(clsCoordinateSystems.Proj4_LAEA)
        ' When Item reports False for the requested PROJ4, the target system is built from it and
        ' every polygon is projected from the LAEA system; otherwise the geometries stay in LAEA
        ' coordinates.
        If EPSGSource.Item(PROJ4) = False Then
            EPSGDif = True
            EPSGTarget = New clsCoordinateSystem(PROJ4)
        End If

        Dim oBundesland = New clsBundesland(Bundesland)

        Try
            oLayer = New DotSpatial.Data.FeatureSet
            With oLayer
                .DataTable.Columns.Add("Name")
                .DataTable.Columns.Add("Value")
            End With

            For Each iLAEA10 In oBundesland.LAEA10CellCodes
                oRasterItem = GetLAEA10Item(iLAEA10)
                If oRasterItem Is Nothing Then Continue For
                ' The polygon is copied so that projecting it does not change the geometry held by
                ' the raster item.
                oGeoJson = oRasterItem.Polygon.Copy()
                ' Here each geometry is projected before it is added, whereas GetTK25Features
                ' projects the whole layer afterward.
                If EPSGDif = True Then Proj.ProjectGeometry(oGeoJson, EPSGSource.EPSG, EPSGTarget.EPSG)
                oIFeature = oLayer.AddFeature(oGeoJson)
                With oIFeature
                    .DataRow("Name") = oRasterItem.Name
                    .DataRow("Value") = oRasterItem.Value
                End With
            Next

            Return oLayer
        Catch e As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds TK25 features for a state: whole sheets when RasterLenth is 0, otherwise one feature
    ''' per child cell of that depth. AddRasterSQL adds envelope columns and a filter text. Any
    ''' exception returns Nothing.
    ''' </summary>
    Public Function GetTK25Features(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender, PROJ4 As String, Optional RasterLenth As Integer = 0, Optional AddRasterSQL As Boolean = False) As FeatureSet

        Dim oLayer As New FeatureSet
        Dim oGeoJson As Geometry
        Dim oIFeature As IFeature
        Dim oRasterItem As clsRasterItem
        Dim iRasterValues As List(Of Integer)
        Dim EPSGSource As clsCoordinateSystem = Nothing
        Dim EPSGTarget As clsCoordinateSystem = Nothing
        Dim EPSGDif As Boolean = False
        EPSGSource = New clsCoordinateSystem(clsCoordinateSystems.Proj4_TK25)
        If EPSGSource.Item(PROJ4) = False Then
            EPSGDif = True
            EPSGTarget = New clsCoordinateSystem(PROJ4)
        End If

        Dim oBundesland = New clsBundesland(Bundesland)

        ' RasterLenth 0 means whole sheets; any other value, including negative ones, takes the
        ' child-cell branch, where GetAllRasterValues yields no codes for values below 1.
        If RasterLenth = 0 Then
            Try
                oLayer = New DotSpatial.Data.FeatureSet
                With oLayer
                    .DataTable.Columns.Add("Name")
                    .DataTable.Columns.Add("Value")
                    If AddRasterSQL = True Then
                        ' The envelope columns are typed Double so their values stay numeric;
                        ' Name, Value and SQLQuery are added without a type.
                        .DataTable.Columns.Add("xMin", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("yMin", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("xMax", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("yMax", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("SQLQuery")
                    End If
                End With

                For Each iTK25 In oBundesland.TK25RasterNums
                    oRasterItem = GetTK25Item(iTK25)
                    If oRasterItem Is Nothing Then Continue For
                    oGeoJson = oRasterItem.Polygon.Copy()
                    oIFeature = oLayer.AddFeature(oGeoJson)
                    With oIFeature
                        .DataRow("Name") = oRasterItem.Name
                        .DataRow("Value") = oRasterItem.Value

                        If AddRasterSQL = True Then
                            ' The envelope is read before the layer is reprojected at the end, so
                            ' these columns and the SQL text keep coordinates in the TK25 system
                            ' even when the geometries are later converted to PROJ4.
                            .DataRow("xMin") = oGeoJson.Envelope.EnvelopeInternal.MinX
                            .DataRow("yMin") = oGeoJson.Envelope.EnvelopeInternal.MinY
                            .DataRow("xMax") = oGeoJson.Envelope.EnvelopeInternal.MaxX
                            .DataRow("yMax") = oGeoJson.Envelope.EnvelopeInternal.MaxY

                            ' Replace(",", ".") turns a decimal comma from the current culture
                            ' into a point, so the bounds form numeric literals in the filter
                            ' text, for example (xWGS84 >= 9.833 AND yWGS84 >= 52.1 AND xWGS84 <=
                            ' 10 AND yWGS84 <= 52.2).
                            .DataRow("SQLQuery") =
                                "(xWGS84 >= " & oGeoJson.Envelope.EnvelopeInternal.MinX.ToString().Replace(",", ".") &
                                " AND yWGS84 >= " & oGeoJson.Envelope.EnvelopeInternal.MinY.ToString().Replace(",", ".") &
                                " AND xWGS84 <= " & oGeoJson.Envelope.EnvelopeInternal.MaxX.ToString().Replace(",", ".") &
                                " AND yWGS84 <= " & oGeoJson.Envelope.EnvelopeInternal.MaxY.ToString().Replace(",", ".") & ")"
                        End If

                    End With
                Next

                'Reproject if neccessary
                If EPSGDif = True Then Proj.ProjectFeatureSet(oLayer, EPSGSource.EPSG, EPSGTarget.EPSG)

                Return oLayer
            Catch e As Exception
                Return Nothing
            End Try
        Else
            Try
                oLayer = New DotSpatial.Data.FeatureSet
                With oLayer
                    .DataTable.Columns.Add("Name")
                    .DataTable.Columns.Add("Value")
                    ' Depth 1 codes are labelled as compass quadrants in a Quadrant column; deeper
                    ' levels store the numeric code in a Raster column.
                    If RasterLenth = 1 Then
                        .DataTable.Columns.Add("Quadrant")
                    Else
                        .DataTable.Columns.Add("Raster")
                    End If
                    If AddRasterSQL = True Then
                        .DataTable.Columns.Add("xMin", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("yMin", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("xMax", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("yMax", System.Type.GetType("System.Double"))
                        .DataTable.Columns.Add("SQLQuery")
                    End If
                End With

                For Each iTK25 In oBundesland.TK25RasterNums
                    oRasterItem = GetTK25Item(iTK25)
                    If oRasterItem Is Nothing Then Continue For
                    ' The code list depends only on RasterLenth, so every sheet gets the same set
                    ' of child codes.
                    iRasterValues = GetAllRasterValues(RasterLenth)
                    For Each iPoly In iRasterValues
                        ' ChildPolygon selects the sub-cell by its digit code; it is copied so
                        ' that the later projection of the layer does not change the item.
                        oGeoJson = oRasterItem.ChildPolygon(iPoly).Copy()
                        oIFeature = oLayer.AddFeature(oGeoJson)
                        With oIFeature
                            .DataRow("Name") = oRasterItem.Name
                            .DataRow("Value") = oRasterItem.Value
                            If RasterLenth = 1 Then
                                ' For depth 1, codes 1 to 4 map to NW, NO, SW and SO in that
                                ' order.
                                Select Case iPoly
                                    Case 1
                                        .DataRow("Quadrant") = "NW"
                                    Case 2
                                        .DataRow("Quadrant") = "NO"
                                    Case 3
                                        .DataRow("Quadrant") = "SW"
                                    Case 4
                                        .DataRow("Quadrant") = "SO"
                                End Select
                            Else
                                .DataRow("Raster") = iPoly
                            End If
                            ' As in the whole-sheet branch, the bounds are those of the child cell
                            ' before reprojection.
                            If AddRasterSQL = True Then
                                .DataRow("xMin") = oGeoJson.Envelope.EnvelopeInternal.MinX
                                .DataRow("yMin") = oGeoJson.Envelope.EnvelopeInternal.MinY
                                .DataRow("xMax") = oGeoJson.Envelope.EnvelopeInternal.MaxX
                                .DataRow("yMax") = oGeoJson.Envelope.EnvelopeInternal.MaxY

                                .DataRow("SQLQuery") =
                                    "(xWGS84 >= " & oGeoJson.Envelope.EnvelopeInternal.MinX.ToString().Replace(",", ".") &
                                    " AND yWGS84 >= " & oGeoJson.Envelope.EnvelopeInternal.MinY.ToString().Replace(",", ".") &
                                    " AND xWGS84 <= " & oGeoJson.Envelope.EnvelopeInternal.MaxX.ToString().Replace(",", ".") &
                                    " AND yWGS84 <= " & oGeoJson.Envelope.EnvelopeInternal.MaxY.ToString().Replace(",", ".") & ")"
                            End If
                        End With
                    Next
                Next

                'Reproject if neccessary
                If EPSGDif = True Then Proj.ProjectFeatureSet(oLayer, EPSGSource.EPSG, EPSGTarget.EPSG)

                Return oLayer
            Catch e As Exception
                Return Nothing
            End Try
        End If


    End Function

#Region "WMS"

    ''' <summary>
    ''' Looks up a WMS layer by name, first through a version 1.1.1 GetCapabilities request and, if
    ''' that throws or has no match, through version 1.3.0. Returns Nothing if neither attempt finds
    ''' it.
    ''' </summary>
    Public Function GetWMSLayer(BasisURL As String, Name As String) As Layer

        Dim oWMSCapabilities As WmsCapabilities
        Dim oBasisUrl As New StringBuilder

        oBasisUrl.Append(BasisURL)
        ' Parameters are added only if missing, checked case-insensitively. The first added one
        ' uses "?" when the URL has none, and the later ones then find that "?" and use "&". A
        ' bare base URL thus gets "?Request=GetCapabilities&Version=1.1.1&Service=WMS".
        If oBasisUrl.ToString.ToUpper.Contains("REQUEST=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Request=GetCapabilities")
            Else
                oBasisUrl.Append("?Request=GetCapabilities")
            End If

        End If

        If oBasisUrl.ToString.ToUpper.Contains("VERSION=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Version=1.1.1")
            Else
                oBasisUrl.Append("?Version=1.1.1")
            End If
        End If

        If oBasisUrl.ToString.ToUpper.Contains("SERVICE=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Service=WMS")
            Else
                oBasisUrl.Append("?Service=WMS")
            End If
        End If


        Try
            ' ServicePointManager.SecurityProtocol is a process-wide setting, so this assignment
            ' affects all later connections, not just this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            oWMSCapabilities = New WmsCapabilities(New Uri(oBasisUrl.ToString))

            ' Only the direct children of the root layer are searched; names are compared trimmed
            ' and case-insensitively, and unnamed layers are skipped.
            For Each iLayer In oWMSCapabilities.Capability.Layer.ChildLayers

                If iLayer.Name Is Nothing Then Continue For
                If iLayer.Name.Trim().ToUpper() = Name.Trim().ToUpper() Then
                    Return iLayer
                End If
            Next

        Catch e As Exception

        End Try

        ' The URL is rebuilt from the original input for the 1.3.0 attempt. If the input already
        ' contained VERSION=, both attempts send the same request.
        oBasisUrl.Clear()

        oBasisUrl.Append(BasisURL)
        If oBasisUrl.ToString.ToUpper.Contains("REQUEST=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Request=GetCapabilities")
            Else
                oBasisUrl.Append("?Request=GetCapabilities")
            End If

        End If

        If oBasisUrl.ToString.ToUpper.Contains("VERSION=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Version=1.3.0")
            Else
                oBasisUrl.Append("?Version=1.3.0")
            End If
        End If

        If oBasisUrl.ToString.ToUpper.Contains("SERVICE=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Service=WMS")
            Else
                oBasisUrl.Append("?Service=WMS")
            End If
        End If

        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            oWMSCapabilities = New WmsCapabilities(New Uri(oBasisUrl.ToString))

            For Each iLayer In oWMSCapabilities.Capability.Layer.ChildLayers

                If iLayer.Name Is Nothing Then Continue For
                If iLayer.Name.Trim().ToUpper() = Name.Trim().ToUpper() Then
                    Return iLayer
                End If
            Next

        Catch e As Exception

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Loads WMS capabilities from a base URL completed as in GetWMSLayer, trying version 1.1.1 and
    ''' then 1.3.0. The first request that parses is returned and Nothing is returned if both throw.
    ''' </summary>
    Public Function GetWMSCapabilities(BasisURL As String) As WmsCapabilities

        Dim oWMSCapabilities As WmsCapabilities
        Dim oBasisUrl As New StringBuilder

        oBasisUrl.Append(BasisURL)


        If oBasisUrl.ToString.ToUpper.Contains("REQUEST=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Request=GetCapabilities")
            Else
                oBasisUrl.Append("?Request=GetCapabilities")
            End If

        End If

        If oBasisUrl.ToString.ToUpper.Contains("VERSION=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Version=1.1.1")
            Else
                oBasisUrl.Append("?Version=1.1.1")
            End If
        End If

        If oBasisUrl.ToString.ToUpper.Contains("SERVICE=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Service=WMS")
            Else
                oBasisUrl.Append("?Service=WMS")
            End If
        End If

        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            oWMSCapabilities = New WmsCapabilities(New Uri(oBasisUrl.ToString))
            ' Success here returns at once, so the 1.3.0 request is only made when the 1.1.1
            ' request throws, not when its content is unsuitable.
            Return oWMSCapabilities
        Catch e As Exception

        End Try

        ' The second attempt starts again from BasisURL so that no 1.1.1 parameters carry over.
        oBasisUrl.Clear()
        oBasisUrl.Append(BasisURL)
        If oBasisUrl.ToString.ToUpper.Contains("REQUEST=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Request=GetCapabilities")
            Else
                oBasisUrl.Append("?Request=GetCapabilities")
            End If

        End If

        If oBasisUrl.ToString.ToUpper.Contains("VERSION=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Version=1.3.0")
            Else
                oBasisUrl.Append("?Version=1.3.0")
            End If
        End If

        If oBasisUrl.ToString.ToUpper.Contains("SERVICE=") = False Then
            If oBasisUrl.ToString.Contains("?") = True Then
                oBasisUrl.Append("&Service=WMS")
            Else
                oBasisUrl.Append("?Service=WMS")
            End If
        End If


        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            oWMSCapabilities = New WmsCapabilities(New Uri(oBasisUrl.ToString))
            Return oWMSCapabilities
        Catch e As Exception
            ' Unlike the first attempt, a failure here ends the function with Nothing.
            Return Nothing
        End Try

    End Function

#End Region

End Class
