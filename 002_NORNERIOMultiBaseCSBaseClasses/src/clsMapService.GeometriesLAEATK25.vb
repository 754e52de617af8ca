' Builds pixel-space grid overlays for a map request: 10 km and 1 km LAEA cells, and TK25 sheets
' either whole or split into quadrants. Each method starts from the request's WGS84 bounding box
' and lists the cell or sheet codes that cover it. For each code it takes the extent in the grid's
' own CRS (EPSG 3035 for LAEA, 4258 for TK25), projects the corners into the request's EPSG and
' turns them into image pixels with GetImagePointFromCoords. The pixel width of the first cell
' then decides, for the whole call, whether outlines and centre labels are produced. Results come
' back through three ByRef lists that each method replaces with new ones, and each method returns
' True when it finishes.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Partial Public Class clsMapService

    ''' <summary>
    ''' Outlines and labels the 10 km LAEA cells that touch the request area. Outlines appear only
    ''' when a cell is more than 20 pixels wide, and labels only when it is more than 100 pixels
    ''' wide.
    ''' </summary>
    Private Function GetGeometries_LAEA10(ByVal oData As clsMapRequestData, ByRef oPolygons As List(Of Region), ByRef oPolygonLines As List(Of GraphicsPath), ByRef oTextPoints As List(Of udtTextPoints)) As Boolean
        Dim xMin, yMin, xMax, yMax As Double
        Dim CellCodes As List(Of Int32)
        Dim CodeEast, CodeNorth As Int32
        Dim oPoint As Point? = Nothing
        Dim oExtent As Extent
        Dim oPolygonPath As GraphicsPath
        Dim oPolygon As Region
        Dim oPoints As New List(Of Point)
        Dim oTextPoint As udtTextPoints
        Dim xTmp, yTmp As Double
        Dim sText As String = ""
        ' A value of -1 means "not measured yet". It is set from the first cell and then reused
        ' for every later cell.
        Dim GridSize As Integer = -1

        ' Any lists the caller passed in are dropped, so the output holds only this call's cells.
        oPolygons = New List(Of Region)
        oPolygonLines = New List(Of GraphicsPath)
        oTextPoints = New List(Of udtTextPoints)

        xMin = oData.xMinWGS84
        yMin = oData.yMinWGS84
        xMax = oData.xMaxWGS84
        yMax = oData.yMaxWGS84

        ' 10000 selects the 10 km cell size in GetLAEACellCodes. The bounding box is passed in
        ' WGS84 degrees.
        CellCodes = GetLAEACellCodes(xMin, yMin, xMax, yMax, 10000)

        For Each i In CellCodes
            ' The code is read as a decimal string: characters 2–4 give the east part and
            ' characters 5–7 give the north part. The code therefore needs at least eight digits,
            ' or Substring throws. Example: 10432285 gives east 432 and north 285.
            CodeEast = CInt(i.ToString.Substring(2, 3))
            CodeNorth = CInt(i.ToString.Substring(5, 3))

            ' Rebuilds the cell code from its parts. Continuing the example, 10000000 + 432*1000 +
            ' 285 = 10432285.
            oExtent = clsRasterFunctions.GetLAEA10Extent(10000000 + (CodeEast * 1000 + CodeNorth))

            ' The point list is shared across cells, so it is cleared before the five corner
            ' points of this cell are added.
            oPoints.Clear()

            ' The corners are visited as min/min, min/max, max/max, max/min and then min/min
            ' again. This closes the ring explicitly, so oPoints(1) is the top-left corner and
            ' oPoints(2) is the top-right corner.
            xTmp = oExtent.MinX
            yTmp = oExtent.MinY
            _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
            oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
            ' Value expects GetImagePointFromCoords to return a point. A Nothing result would
            ' throw InvalidOperationException.
            oPoints.Add(oPoint.Value)

            xTmp = oExtent.MinX
            yTmp = oExtent.MaxY
            _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
            oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
            oPoints.Add(oPoint.Value)

            xTmp = oExtent.MaxX
            yTmp = oExtent.MaxY
            _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
            oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
            oPoints.Add(oPoint.Value)

            xTmp = oExtent.MaxX
            yTmp = oExtent.MinY
            _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
            oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
            oPoints.Add(oPoint.Value)

            xTmp = oExtent.MinX
            yTmp = oExtent.MinY
            _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
            oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
            oPoints.Add(oPoint.Value)

            ' The width in pixels of the first cell's top edge stands for every cell in this
            ' request. Example: top-left x 310 and top-right x 355 give 45, so all cells are
            ' outlined (45 > 20) but none are labelled (45 ≤ 100).
            If GridSize = -1 Then
                GridSize = oPoints(2).X - oPoints(1).X
            End If

            If GridSize > 20 Then
                oPolygonPath = New GraphicsPath
                ' The same path object goes into oPolygonLines and also backs the Region. Both
                ' lists therefore stay index-aligned, one entry per drawn cell.
                oPolygonPath.AddPolygon(oPoints.ToArray)
                oPolygonLines.Add(oPolygonPath)
                oPolygon = New Region(oPolygonPath)
                oPolygons.Add(oPolygon)
            End If


            ' The label is the cell code, placed at the extent's centre. The centre is computed in
            ' EPSG 3035 and then projected, rather than averaged from pixel corners.
            If GridSize > 100 Then
                sText = (10000000 + (CodeEast * 1000 + CodeNorth)).ToString
                xTmp = (oExtent.MinX + oExtent.MaxX) / 2
                yTmp = (oExtent.MinY + oExtent.MaxY) / 2
                _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
                oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                oTextPoint = New udtTextPoints
                oTextPoint.oPoint = oPoint.Value
                oTextPoint.oPointIcon = Nothing
                oTextPoint.Text = sText
                oTextPoints.Add(oTextPoint)
            End If

        Next

        ' The result is True on every path that completes. An empty CellCodes list leaves all
        ' three lists empty.
        Return True

    End Function

    ''' <summary>
    ''' Outlines and labels 1 km LAEA cells. Parent codes come from GetLAEACellCodes, and each
    ''' parent is expanded into its 10 × 10 child cells. Outlines need more than 40 pixels of cell
    ''' width, and labels need more than 100.
    ''' </summary>
    Private Function GetGeometries_LAEA1(ByVal oData As clsMapRequestData, ByRef oPolygons As List(Of Region), ByRef oPolygonLines As List(Of GraphicsPath), ByRef oTextPoints As List(Of udtTextPoints)) As Boolean
        Dim xMin, yMin, xMax, yMax As Double
        Dim CellCodes As List(Of Int32)
        Dim CodeEast, CodeNorth As Int32
        Dim oPoint As Point? = Nothing
        Dim oExtent As Extent
        Dim oPolygonPath As GraphicsPath
        Dim oPolygon As Region
        Dim oPoints As New List(Of Point)
        Dim oTextPoint As udtTextPoints
        Dim xTmp, yTmp As Double
        Dim sText As String = ""
        Dim GridSize As Integer = -1

        oPolygons = New List(Of Region)
        oPolygonLines = New List(Of GraphicsPath)
        oTextPoints = New List(Of udtTextPoints)

        xMin = oData.xMinWGS84
        yMin = oData.yMinWGS84
        xMax = oData.xMaxWGS84
        yMax = oData.yMaxWGS84

        ' The parent codes are parsed with the same eight-digit layout as in the 10 km method:
        ' east in characters 2–4 and north in characters 5–7.
        CellCodes = GetLAEACellCodes(xMin, yMin, xMax, yMax, 100)

        For Each i In CellCodes
            CodeEast = CInt(i.ToString.Substring(2, 3))
            CodeNorth = CInt(i.ToString.Substring(5, 3))

            ' Ost and Nord (0–9) each append one digit to the parent's east and north parts, so
            ' each parent yields 100 child extents.
            For Ost As Int32 = 0 To 9
                For Nord As Int32 = 0 To 9

                    ' Example: east 432, Ost 3, north 285, Nord 7 gives 100000000 + 43200000 +
                    ' 30000 + 2850 + 7 = 143232857. The east digits are 4323 and the north digits
                    ' are 2857.
                    oExtent = clsRasterFunctions.GetLAEA1Extent(100000000 + (CodeEast * 100000 + Ost * 10000 + CodeNorth * 10 + Nord))

                    oPoints.Clear()

                    xTmp = oExtent.MinX
                    yTmp = oExtent.MinY
                    _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MinX
                    yTmp = oExtent.MaxY
                    _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MaxX
                    yTmp = oExtent.MaxY
                    _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MaxX
                    yTmp = oExtent.MinY
                    _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MinX
                    yTmp = oExtent.MinY
                    _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    ' The width is measured only on the first child of the first parent, which is
                    ' the cell with Ost 0 and Nord 0. Every other 1 km cell uses that value.
                    If GridSize = -1 Then
                        GridSize = oPoints(2).X - oPoints(1).X
                    End If

                    If GridSize > 40 Then
                        oPolygonPath = New GraphicsPath
                        oPolygonPath.AddPolygon(oPoints.ToArray)
                        oPolygonLines.Add(oPolygonPath)
                        oPolygon = New Region(oPolygonPath)
                        oPolygons.Add(oPolygon)
                    End If

                    If GridSize > 100 Then
                        ' The label repeats the child code computed for GetLAEA1Extent, so a label
                        ' always matches the extent it marks.
                        sText = (100000000 + (CodeEast * 100000 + Ost * 10000 + CodeNorth * 10 + Nord)).ToString
                        xTmp = (oExtent.MinX + oExtent.MaxX) / 2
                        yTmp = (oExtent.MinY + oExtent.MaxY) / 2
                        _Proj.ProjectPoint(xTmp, yTmp, 3035, oData.EPSG)
                        oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                        oTextPoint = New udtTextPoints
                        oTextPoint.oPoint = oPoint.Value
                        oTextPoint.oPointIcon = Nothing
                        oTextPoint.Text = sText
                        oTextPoints.Add(oTextPoint)
                    End If

                Next

            Next

        Next

        Return True

    End Function

    ''' <summary>
    ''' Outlines and labels TK25 sheets covering the request area. When UseQuadrant is True, each
    ''' sheet is split into four equal quarters, each with its own polygon and a label that carries
    ''' a direction suffix. Outlines need more than 40 pixels of width, and labels need more than
    ''' 100.
    ''' </summary>
    Private Function GetGeometries_TK25(ByVal oData As clsMapRequestData, ByVal UseQuadrant As Boolean, ByRef oPolygons As List(Of Region), ByRef oPolygonLines As List(Of GraphicsPath), ByRef oTextPoints As List(Of udtTextPoints)) As Boolean
        Dim xMin, yMin, xMax, yMax As Double
        Dim xMinNum, yMinNum As Int32
        Dim CodeEast, CodeNorth, MaxEast, MaxNorth As Int32
        Dim oPoint As Point? = Nothing
        Dim oExtent As Extent
        Dim oPolygonPath As GraphicsPath
        Dim oPolygon As Region
        Dim oPoints As New List(Of Point)
        Dim oTextPoint As udtTextPoints
        Dim xTmp, yTmp As Double
        Dim sText As String = ""
        Dim GridSize As Integer = -1

        oPolygons = New List(Of Region)
        oPolygonLines = New List(Of GraphicsPath)
        oTextPoints = New List(Of udtTextPoints)

        xMin = oData.xMinWGS84
        yMin = oData.yMinWGS84
        xMax = oData.xMaxWGS84
        yMax = oData.yMaxWGS84

        ' The top-left and bottom-right corners of the box are converted from WGS84 (4326) to EPSG
        ' 4258. These are the sheets' own coordinates, so GetTK25Num can look up the sheets at
        ' those corners.
        _Proj.ProjectPoint(xMin, yMax, 4326, 4258)
        _Proj.ProjectPoint(xMax, yMin, 4326, 4258)

        ' Despite the names, xMinNum is the sheet at the top-left corner and yMinNum is the sheet
        ' at the bottom-right corner. Together they bound the sheets to draw.
        xMinNum = clsRasterFunctions.GetTK25Num(xMin, yMax)
        yMinNum = clsRasterFunctions.GetTK25Num(xMax, yMin)

        ' A result of 0 is replaced by fixed limits, 901 for the start and 8760 for the end. This
        ' makes the loops below run up to those bounds.
        If xMinNum = 0 Then xMinNum = 901
        If yMinNum = 0 Then yMinNum = 8760

        ' Sheet numbers are split into a leading part and a last-two-digit part. A three-digit
        ' number has one leading digit: 901 gives 9 and 01. A four-digit number has two: 8760
        ' gives 87 and 60. A number below 100 would make Substring throw.
        If xMinNum < 1000 Then
            CodeEast = CInt(xMinNum.ToString.Substring(0, 1))
            CodeNorth = CInt(xMinNum.ToString.Substring(1, 2))
        Else
            CodeEast = CInt(xMinNum.ToString.Substring(0, 2))
            CodeNorth = CInt(xMinNum.ToString.Substring(2, 2))
        End If

        If yMinNum < 1000 Then
            MaxEast = CInt(yMinNum.ToString.Substring(0, 1))
            MaxNorth = CInt(yMinNum.ToString.Substring(1, 2))
        Else
            MaxEast = CInt(yMinNum.ToString.Substring(0, 2))
            MaxNorth = CInt(yMinNum.ToString.Substring(2, 2))
        End If

        ' i runs over the leading parts and j over the last two digits, and the sheet number is
        ' rebuilt as i*100 + j. If a part of the start sheet is larger than the matching part of
        ' the end sheet, that loop is empty and nothing is drawn.
        For i As Int32 = CodeEast To MaxEast

            For j As Int32 = CodeNorth To MaxNorth

                oExtent = clsRasterFunctions.GetTK25Extent(i * 100 + j)


                ' xMin, xMax, yMin and yMax are no longer needed as the request box at this point,
                ' so they are reused to hold each quarter's bounds in EPSG 4258.
                If UseQuadrant Then

                    For k As Int32 = 1 To 4

                        ' Each quarter is built from the extent's midpoints. k = 1 and 2 are the
                        ' upper quarters (suffixes NW and NO), and k = 3 and 4 are the lower
                        ' quarters (SW and SO).
                        Select Case k

                            Case 1
                                xMin = oExtent.MinX
                                xMax = (oExtent.MinX + oExtent.MaxX) / 2
                                yMin = (oExtent.MinY + oExtent.MaxY) / 2
                                yMax = oExtent.MaxY
                                sText = (i * 100 + j).ToString & " (NW)"

                            Case 2
                                xMin = (oExtent.MinX + oExtent.MaxX) / 2
                                xMax = oExtent.MaxX
                                yMin = (oExtent.MinY + oExtent.MaxY) / 2
                                yMax = oExtent.MaxY
                                sText = (i * 100 + j).ToString & " (NO)"

                            Case 3
                                xMin = oExtent.MinX
                                xMax = (oExtent.MinX + oExtent.MaxX) / 2
                                yMin = oExtent.MinY
                                yMax = (oExtent.MinY + oExtent.MaxY) / 2
                                sText = (i * 100 + j).ToString & " (SW)"

                            Case 4
                                xMin = (oExtent.MinX + oExtent.MaxX) / 2
                                xMax = oExtent.MaxX
                                yMin = oExtent.MinY
                                yMax = (oExtent.MinY + oExtent.MaxY) / 2
                                sText = (i * 100 + j).ToString & " (SO)"

                        End Select

                        ' The five points trace a closed ring over the current quarter. They are
                        ' projected from EPSG 4258, not 3035 as in the LAEA methods.
                        oPoints.Clear()

                        xTmp = xMin
                        yTmp = yMin
                        _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                        oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                        oPoints.Add(oPoint.Value)

                        xTmp = xMin
                        yTmp = yMax
                        _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                        oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                        oPoints.Add(oPoint.Value)

                        xTmp = xMax
                        yTmp = yMax
                        _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                        oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                        oPoints.Add(oPoint.Value)

                        xTmp = xMax
                        yTmp = yMin
                        _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                        oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                        oPoints.Add(oPoint.Value)

                        xTmp = xMin
                        yTmp = yMin
                        _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                        oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                        oPoints.Add(oPoint.Value)

                        ' In quadrant mode the width is taken from the NW quarter of the first
                        ' sheet. It is therefore about half a sheet wide, so whole sheets need
                        ' roughly twice the zoom to pass the same thresholds.
                        If GridSize = -1 Then
                            GridSize = oPoints(2).X - oPoints(1).X
                        End If

                        If GridSize > 40 Then
                            oPolygonPath = New GraphicsPath
                            oPolygonPath.AddPolygon(oPoints.ToArray)
                            oPolygonLines.Add(oPolygonPath)
                            oPolygon = New Region(oPolygonPath)
                            oPolygons.Add(oPolygon)
                        End If

                        If GridSize > 100 Then
                            ' The label sits at the quarter's centre, computed in EPSG 4258 before
                            ' projection. sText was already set with the direction suffix in the
                            ' Select Case above.
                            xTmp = (xMin + xMax) / 2
                            yTmp = (yMin + yMax) / 2
                            _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                            oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                            oTextPoint = New udtTextPoints
                            oTextPoint.oPoint = oPoint.Value
                            oTextPoint.oPointIcon = Nothing
                            oTextPoint.Text = sText
                            oTextPoints.Add(oTextPoint)
                        End If

                    Next

                Else

                    ' Whole-sheet mode uses the same corner order and pixel thresholds as the
                    ' quadrant branch, but on the full extent.
                    oPoints.Clear()

                    xTmp = oExtent.MinX
                    yTmp = oExtent.MinY
                    _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MinX
                    yTmp = oExtent.MaxY
                    _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MaxX
                    yTmp = oExtent.MaxY
                    _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MaxX
                    yTmp = oExtent.MinY
                    _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    xTmp = oExtent.MinX
                    yTmp = oExtent.MinY
                    _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                    oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                    oPoints.Add(oPoint.Value)

                    If GridSize = -1 Then
                        GridSize = oPoints(2).X - oPoints(1).X
                    End If

                    If GridSize > 40 Then
                        oPolygonPath = New GraphicsPath
                        oPolygonPath.AddPolygon(oPoints.ToArray)
                        oPolygonLines.Add(oPolygonPath)
                        oPolygon = New Region(oPolygonPath)
                        oPolygons.Add(oPolygon)
                    End If

                    If GridSize > 100 Then
                        ' The label here is the plain sheet number, for example 901, with no
                        ' direction suffix.
                        sText = (i * 100 + j).ToString
                        xTmp = (oExtent.MinX + oExtent.MaxX) / 2
                        yTmp = (oExtent.MinY + oExtent.MaxY) / 2
                        _Proj.ProjectPoint(xTmp, yTmp, 4258, oData.EPSG)
                        oPoint = GetImagePointFromCoords(xTmp, yTmp, oData)
                        oTextPoint = New udtTextPoints
                        oTextPoint.oPoint = oPoint.Value
                        oTextPoint.oPointIcon = Nothing
                        oTextPoint.Text = sText
                        oTextPoints.Add(oTextPoint)
                    End If

                End If

            Next

        Next

        ' Every sheet in the i and j range is processed in both modes before returning True.
        Return True

    End Function

End Class
