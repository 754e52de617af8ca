' Turns mouse input on the map into map navigation and into sketching and editing of the user's
' own point, line and polygon features. MouseDown records where the left button went down,
' MouseMove tracks the cursor, and MouseClick, MouseDoubleClick and MouseUp then act on the mode
' held in _MapFunction. A click only counts as a placed point or a pan when it lands close to the
' MouseDown position, so drags are not taken as clicks. In edit mode, MouseDown picks a vertex
' handle from _User_Edit_Points, MouseUp moves it, and a right click deletes it. Each finished
' feature goes into its feature set, tagged with _MapPROJ4, and the map is then redrawn.
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports DotSpatial.NTSExtension
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Drawing.Drawing2D
Imports DotSpatial.Controls
Imports TaskDialogInterop
Imports NetTopologySuite.Geometries

Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Feldvariablen"

    'User Layer


#End Region

#Region "Karte - MouseClick"

    ''' <summary>
    ''' Left clicks act on the current mode and right clicks undo or delete. In edit mode, WinForms
    ''' raises MouseClick before MouseUp, so a vertex picked in MouseDown is still selected here.
    ''' That is why this handler returns early and leaves the move to MouseUp.
    ''' </summary>
    Private Sub Map_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseClick

        Select Case e.Button
            Case MouseButtons.Left
                Select Case _MapFunction
                    Case clsMap.eMapFunction.SetPoint
                        'Koordinate setzen
                        Dim mapCoordinate As Coordinate = Map.PixelToProj(e.Location)
                        ' The pixel is converted to map coordinates and passed on with the map
                        ' projection, so the new point is stored in the map's own coordinate
                        ' system.
                        SetNewFundpunkt(mapCoordinate.X, mapCoordinate.Y, _MapPROJ4)

                        Map.Refresh()
                        ' Placing a point is a one-shot action; the mode falls back to Pan after a
                        ' single click.
                        SetNewMapFunction(clsMap.eMapFunction.Pan)

                    Case clsMap.eMapFunction.Pan
                        ' Recentres the view only when the button went up on exactly the pixel
                        ' where it went down; any drag in Pan mode leaves the view as the drag set
                        ' it.
                        If _MapClickPoint.X = e.X And _MapClickPoint.Y = e.Y Then

                            Dim mapCoordinate As Coordinate = Map.PixelToProj(e.Location)
                            Dim m_dXWidth As Double = Math.Abs(Map.ViewExtents.MaxX - Map.ViewExtents.MinX)
                            Dim m_dYWidth As Double = Math.Abs(Map.ViewExtents.MaxY - Map.ViewExtents.MinY)

                            ' The extent keeps its width and height and is centred on the click.
                            ' For example, a view 1000 wide and 800 high, clicked at (5000, 3000),
                            ' becomes MinX 4500, MinY 2600, MaxX 5500, MaxY 3400.
                            ZoomToRect(New Extent(mapCoordinate.X - (m_dXWidth / 2), mapCoordinate.Y - (m_dYWidth / 2), mapCoordinate.X + (m_dXWidth / 2), mapCoordinate.Y + (m_dYWidth / 2)), _MapPROJ4)
                        End If

                    Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon
                        ' A vertex is added only if the click is under 6 pixels from the MouseDown
                        ' position on each axis. Down at (100,100) and click at (104,95) adds a
                        ' point; click at (106,100) is treated as a drag and ignored.
                        If Math.Abs(_MapClickPoint.X - e.X) < 6 And Math.Abs(_MapClickPoint.Y - e.Y) < 6 Then

                            ' The sketch is kept in _User_Points and becomes a feature only on a
                            ' double click; Invalidate just repaints the growing sketch.
                            _User_Points.Add(Map.PixelToProj(e.Location))

                            'Punkt einzeichnen
                            Map.Invalidate()
                        End If

                    Case clsMap.eMapFunction.DrawPoint
                        ' With AllowUserDrawOnlyOne, a point is refused once a line or polygon
                        ' exists, but further points are still allowed.
                        If Me.AllowUserDrawOnlyOne Then
                            If _FeatureSet_User_Lines.Features.Count > 0 Then
                                Map.Refresh()
                                Return

                            ElseIf _FeatureSet_User_Polygons.Features.Count > 0 Then
                                Map.Refresh()
                                Return
                            End If
                        End If

                        ' The point is built from the projected click position through the shared
                        ' geometry factory and wrapped in a feature.
                        Dim fPoint As IFeature = New Feature(_App.NetObjects.Factory.CreatePoint(Map.PixelToProj(e.Location)))
                        _FeatureSet_User_Points.Features.Add(fPoint)

                        ' The projection string is set again on every add, so the feature set
                        ' always carries the current map projection.
                        _FeatureSet_User_Points.ProjectionString = _MapPROJ4

                        Dim symbolizerX As New PointSymbolizer(Color.Red, PointShape.Rectangle, 15)
                        symbolizerX.SetOutline(Color.Black, 1)
                        ' The symbolizer is bound to row NumRows - 1, which relies on the feature
                        ' just added being the last row of the layer's data set.
                        _Layer_User_Points.SetShapeSymbolizer(_Layer_User_Points.DataSet.NumRows - 1, symbolizerX)

                        'Punkt einzeichnen
                        Map.Refresh()

                    ' Clicking close to a segment of a user polygon or line inserts a new vertex
                    ' there, unless MouseDown already picked an existing vertex handle.
                    Case clsMap.eMapFunction.EditFeatures

                        'suchen, ob ein Punkt gefunden werden kann
                        If _User_Edit_Point_Index > -1 Then
                            Return
                        End If
                        'alle linestrings herausfiltern
                        Dim objLinePoints As New List(Of Coordinate)
                        Dim objLineString As LineString
                        Dim objMapClickPoint As Coordinate = Map.PixelToProj(e.Location)
                        Dim objClosestPoint As Coordinate
                        Dim objClosestPixel As System.Drawing.Point
                        Dim objMapClickPixel As System.Drawing.Point = e.Location
                        Dim objPolygon As Feature

                        ' Polygons are searched before lines, and the first segment within range
                        ' wins; the method returns at once after one insert.
                        For P As Integer = 0 To _FeatureSet_User_Polygons.Features.Count - 1
                            objPolygon = CType(_FeatureSet_User_Polygons.Features(P), Feature)
                            For I As Integer = 0 To objPolygon.Geometry.Coordinates.Count - 2

                                objLinePoints.Clear()
                                objLinePoints.Add(objPolygon.Geometry.Coordinates(I))
                                objLinePoints.Add(objPolygon.Geometry.Coordinates(I + 1))
                                objLineString = _App.NetObjects.Factory.CreateLineString(objLinePoints.ToArray)

                                ' The nearest point on the segment is projected back to pixels, so
                                ' the hit test works in screen distance whatever the map scale.
                                objClosestPoint = objLineString.ClosestPoint(objMapClickPoint)
                                objClosestPixel = Map.ProjToPixel(objClosestPoint)

                                'Kontrollieren, ob PixelAbstand kleiner als 3 ist
                                If Math.Abs(objMapClickPixel.X - objClosestPixel.X) > 3 Then Continue For
                                If Math.Abs(objMapClickPixel.Y - objClosestPixel.Y) > 3 Then Continue For


                                ' The new vertex goes at I+1, between the segment's two ends. In a
                                ' closed ring, I+1 is at most the last index, so the closing copy
                                ' stays at the end.
                                objLinePoints = objPolygon.Geometry.Coordinates.ToList
                                objLinePoints.Insert(I + 1, objClosestPoint)
                                _App.NetObjects.GISFunctions.CheckCoordinatesForPolygon(objLinePoints)
                                objPolygon.Geometry = _App.NetObjects.Factory.CreatePolygon(objLinePoints.ToArray)

                                ' The rebuilt geometry is written back into the feature set.
                                ' SetUserEditPoints is then called after the change, and
                                ' _MapClickPoint is reset.
                                _FeatureSet_User_Polygons.Features(P) = objPolygon
                                SetUserEditPoints()
                                Map.Invalidate()
                                _MapClickPoint = Nothing
                                Return
                            Next
                        Next
                        Dim objLine As Feature

                        ' Lines get the same segment search when no polygon segment was hit. A
                        ' line with only one coordinate has no segment and is skipped.
                        For L As Integer = 0 To _FeatureSet_User_Lines.Features.Count - 1
                            objLine = CType(_FeatureSet_User_Lines.Features(L), Feature)
                            For I As Integer = 0 To objLine.Geometry.Coordinates.Length - 2

                                objLinePoints.Clear()
                                objLinePoints.Add(objLine.Geometry.Coordinates(I))
                                objLinePoints.Add(objLine.Geometry.Coordinates(I + 1))
                                objLineString = _App.NetObjects.Factory.CreateLineString(objLinePoints.ToArray)

                                objClosestPoint = objLineString.ClosestPoint(objMapClickPoint)
                                objClosestPixel = Map.ProjToPixel(objClosestPoint)

                                'Kontrollieren, ob PixelAbstand kleiner als 3 ist
                                If Math.Abs(objMapClickPixel.X - objClosestPixel.X) > 3 Then Continue For
                                If Math.Abs(objMapClickPixel.Y - objClosestPixel.Y) > 3 Then Continue For


                                objLinePoints = objLine.Geometry.Coordinates.ToList
                                objLinePoints.Insert(I + 1, objClosestPoint)

                                objLine.Geometry = _App.NetObjects.Factory.CreateLineString(objLinePoints.ToArray)

                                _FeatureSet_User_Lines.Features(L) = objLine
                                SetUserEditPoints()
                                Map.Invalidate()
                                _MapClickPoint = Nothing
                                Return
                            Next
                        Next
                        ' Reached when no segment was within 3 pixels; only the stored click point
                        ' is reset.
                        _MapClickPoint = Nothing
                End Select

            Case Windows.Forms.MouseButtons.Right

                Select Case _MapFunction
                    ' While sketching, a right click removes the last placed vertex; an empty
                    ' sketch is left as it is.
                    Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon
                        If _User_Points.Count > 0 Then
                            _User_Points.RemoveAt(_User_Points.Count - 1)
                        End If
                        Map.Invalidate()

                    Case clsMap.eMapFunction.EditFeatures
                        ' A right click deletes the vertex picked in MouseDown; with no vertex
                        ' picked, it does nothing.
                        If _User_Edit_Point_Index > -1 Then

                            Dim objFeature As Feature
                            Dim objPoints As List(Of Coordinate)
                            ' Point_Index is clamped into the coordinate range before use, so a
                            ' stale index deletes the nearest end vertex instead of failing.
                            Dim intPointIndex As Integer = _User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index
                            Select Case _User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Type
                                Case FeatureType.Polygon
                                    objFeature = CType(_FeatureSet_User_Polygons.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index), Feature)
                                    objPoints = objFeature.Geometry.Coordinates.ToList
                                    ' Deletion needs more than 4 coordinates. A 5-coordinate ring
                                    ' [A,B,C,D,A] with index 0 first loses its trailing A, then
                                    ' its first A, leaving [B,C,D] for CheckCoordinatesForPolygon
                                    ' before the polygon is rebuilt.
                                    If intPointIndex >= objPoints.Count Then intPointIndex = objPoints.Count - 1
                                    If intPointIndex < 0 Then intPointIndex = 0

                                    ' A triangle with its closing point stays; deleting vertex 0 also drops the closing copy.
                                    If objPoints.Count > 4 Then
                                        If intPointIndex = 0 Then objPoints.RemoveAt(objPoints.Count - 1)
                                        objPoints.RemoveAt(intPointIndex)

                                        _App.NetObjects.GISFunctions.CheckCoordinatesForPolygon(objPoints)
                                        objFeature.Geometry = _App.NetObjects.Factory.CreatePolygon(objPoints.ToArray)
                                    End If

                                    _FeatureSet_User_Polygons.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index) = objFeature

                                    SetUserEditPoints()

                                Case FeatureType.Line
                                    objFeature = CType(_FeatureSet_User_Lines.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index), Feature)
                                    objPoints = objFeature.Geometry.Coordinates.ToList

                                    If intPointIndex >= objPoints.Count Then intPointIndex = objPoints.Count - 1
                                    If intPointIndex < 0 Then intPointIndex = 0


                                    ' A line keeps at least two coordinates, so deleting from a
                                    ' two-point line leaves it unchanged.
                                    If objPoints.Count > 2 Then
                                        objPoints.RemoveAt(intPointIndex)
                                        objFeature.Geometry = _App.NetObjects.Factory.CreateLineString(objPoints.ToArray)
                                    End If

                                    _FeatureSet_User_Lines.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index) = objFeature

                                    SetUserEditPoints()

                            End Select

                            ' The selection is cleared so the next MouseDown must pick a handle
                            ' again.
                            _User_Edit_Point_Index = -1
                            Map.Refresh()
                        End If

                End Select

        End Select

        ' Runs after every click, whatever the button or mode.
        RefreshButtons()

    End Sub
#End Region

#Region "Karte - MouseDoubleClick"

    ''' <summary>
    ''' A double click finishes the line or polygon sketch in _User_Points and stores it as a
    ''' feature. An early return leaves the sketch in place so drawing can go on; the other paths
    ''' clear it at the end.
    ''' </summary>
    Private Sub Map_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseDoubleClick

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left

                Select Case _MapFunction
                    Case clsMap.eMapFunction.DrawLine
                        ' The second click of a double click adds its vertex here under the same
                        ' 6-pixel rule as single clicks.
                        If Math.Abs(_MapClickPoint.X - e.X) < 6 And Math.Abs(_MapClickPoint.Y - e.Y) < 6 Then
                            _User_Points.Add(Map.PixelToProj(e.Location))
                        End If
                        ' A line needs at least two vertices; with fewer, the sketch stays open.
                        If _User_Points.Count < 2 Then
                            Return
                        End If

                        ' Under AllowUserDrawOnlyOne, a line is refused once a point or polygon
                        ' exists; further lines are still allowed.
                        If Me.AllowUserDrawOnlyOne Then
                            If _FeatureSet_User_Points.Features.Count > 0 Then
                                Return
                            ElseIf _FeatureSet_User_Polygons.Features.Count > 0 Then
                                Return
                            End If
                        End If

                        ' The sketch list is copied into a fixed array of the same length for the
                        ' factory.
                        Dim objCoordinates(_User_Points.Count - 1) As Coordinate

                        For I As Integer = 0 To _User_Points.Count - 1
                            objCoordinates(I) = _User_Points.Item(I)
                        Next

                        Dim objFeature As New Feature(_App.NetObjects.Factory.CreateLineString(objCoordinates))
                        _FeatureSet_User_Lines.Features.Add(objFeature)

                        _FeatureSet_User_Lines.ProjectionString = _MapPROJ4

                        Dim symbolizerX As New LineSymbolizer
                        With symbolizerX
                            .SetFillColor(Color.Transparent)
                            .SetOutline(Color.Blue, 1)
                        End With

                        ' As with points, the style is set on the last data row, which relies on
                        ' the new line being appended there.
                        _Layer_User_Lines.SetShapeSymbolizer(_Layer_User_Lines.DataSet.NumRows - 1, symbolizerX)

                    Case clsMap.eMapFunction.DrawPolygon
                        If Math.Abs(_MapClickPoint.X - e.X) < 6 And Math.Abs(_MapClickPoint.Y - e.Y) < 6 Then
                            _User_Points.Add(Map.PixelToProj(e.Location))
                        End If
                        ' A polygon needs at least three vertices before it can be closed.
                        If _User_Points.Count < 3 Then
                            Return
                        End If


                        If Me.AllowUserDrawOnlyOne Then
                            If _FeatureSet_User_Lines.Features.Count > 0 Then
                                Return
                            ElseIf _FeatureSet_User_Points.Features.Count > 0 Then
                                Return
                            End If
                        End If


                        Dim objCoordinates(_User_Points.Count - 1) As Coordinate

                        For I As Integer = 0 To _User_Points.Count - 1
                            objCoordinates(I) = _User_Points.Item(I)
                        Next

                        ' The vertex array goes through CheckCoordinatesForPolygon before
                        ' CreatePolygon builds the shape from it.
                        _App.NetObjects.GISFunctions.CheckCoordinatesForPolygon(objCoordinates)

                        Dim objFeature As New Feature(_App.NetObjects.Factory.CreatePolygon(objCoordinates))

                        _FeatureSet_User_Polygons.Features.Add(objFeature)

                        _FeatureSet_User_Polygons.ProjectionString = _MapPROJ4


                        ' Style: transparent fill, a red outline of width 2, and a sparse red
                        ' hatch so the map shows through.
                        Dim symbolizerX As New PolygonSymbolizer(Color.Transparent, Color.Red, 2.0)
                        With symbolizerX
                            .Patterns.Add(New HatchPattern(HatchStyle.Percent05, Color.Red, Color.Transparent))
                            .OutlineSymbolizer.SetFillColor(Color.Red)
                        End With

                        _Layer_User_Polygons.SetShapeSymbolizer(_Layer_User_Polygons.DataSet.NumRows - 1, symbolizerX)

                End Select
        End Select


        ' Reached by every double click that did not return early, including other modes, so the
        ' sketch is always cleared here.
        _User_Points.Clear()
        Map.Refresh()

        RefreshButtons()

    End Sub
#End Region

#Region "Karte - MouseDown"

    ''' <summary>
    ''' MouseDown records the starting state that MouseClick and MouseUp later compare against.
    ''' </summary>
    Private Sub Map_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseDown

        Select Case e.Button
            Case MouseButtons.Left

                ' Stored for every left press; MouseClick compares against it to tell clicks from
                ' drags.
                _MapClickPoint = e.Location

                Select Case _MapFunction
                    Case clsMap.eMapFunction.DrawRect

                        ' Starts a rubber-band rectangle at the press position with an empty size;
                        ' MouseMove grows it and MouseUp turns it into a polygon.
                        _User_Point_Start = e.Location
                        _User_Rect = Rectangle.Empty
                        _User_Drawing = True

                        Map.Invalidate()

                End Select

        End Select


        ' Runs for any mouse button, so both the left-drag move and the right-click delete find
        ' their vertex here.
        Select Case _MapFunction
            Case clsMap.eMapFunction.EditFeatures
                If _User_Drawing Then

                    _User_Edit_Point_Index = -1

                    'Suchen, ob ein EditPunkt in der Nähe steht
                    For P As Integer = 0 To _User_Edit_Points.Count - 1
                        ' Uses the last MouseMove position, not this event's position. A handle
                        ' counts as hit when it is under 4 pixels away on each axis, and the first
                        ' match in list order wins.
                        If Math.Abs(_User_Edit_Points.Item(P).Point.X - _User_Point_Current.X) < 4 And Math.Abs(_User_Edit_Points.Item(P).Point.Y - _User_Point_Current.Y) < 4 Then
                            _User_Edit_Point_Index = P
                            Exit For
                        End If
                    Next
                    Map.Invalidate()
                End If
        End Select
    End Sub
#End Region

#Region "Karte - MouseMove"

    ''' <summary>
    ''' Each move updates the coordinate read-out state and the interactive drawing for the current
    ''' mode.
    ''' </summary>
    Private Sub Map_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseMove

        Dim prjCoordinates As Coordinate = Map.PixelToProj(e.Location)

        If Me.TimerCoords.Enabled = False Then
            Me.TimerCoords.Enabled = True
        End If

        ' Tag always holds the most recent projected position; the timer is switched on by the
        ' first move.
        Me.TimerCoords.Tag = prjCoordinates

        Select Case _MapFunction
            Case clsMap.eMapFunction.DrawRect
                ' Normalises the rectangle so drags in any direction give a positive size. Start
                ' (200,150) with the mouse at (120,180) gives X 120, Y 150, width 80, height 30.
                _User_Rect.Width = Math.Abs(e.X - _User_Point_Start.X)
                _User_Rect.Height = Math.Abs(e.Y - _User_Point_Start.Y)

                _User_Rect.X = System.Math.Min(e.X, _User_Point_Start.X)
                _User_Rect.Y = System.Math.Min(e.Y, _User_Point_Start.Y)

                Map.Invalidate()

            Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon, clsMap.eMapFunction.EditFeatures
                ' Sketch and edit modes draw from this cursor position, and MouseDown and MouseUp
                ' reuse it for vertex picking and moving.
                _User_Point_Current = e.Location

                Map.Invalidate()

        End Select


    End Sub
#End Region

#Region "Karte - MouseUp"

    ''' <summary>
    ''' Left release ends navigation, finishes the rubber-band rectangle, or drops a dragged vertex.
    ''' </summary>
    Private Sub Map_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseUp

        Select Case e.Button
            Case MouseButtons.Left

                Select Case _MapFunction
                    Case clsMap.eMapFunction.Pan, clsMap.eMapFunction.ZoomIn, clsMap.eMapFunction.ZoomOut
                        ' Clearing _MapExtent after a pan or zoom lets the next such action start
                        ' fresh.
                        _MapExtent = Nothing
                    Case clsMap.eMapFunction.DrawRect
                        ' Under AllowUserDrawOnlyOne, a rectangle is refused once a line or point
                        ' exists, and the drawing state is reset.
                        If Me.AllowUserDrawOnlyOne Then
                            If _FeatureSet_User_Lines.Features.Count > 0 Then
                                _User_Drawing = False
                                _User_Points.Clear()
                                Return
                            ElseIf _FeatureSet_User_Points.Features.Count > 0 Then
                                _User_Drawing = False
                                _User_Points.Clear()
                                Return
                            End If
                        End If

                        ' A click without dragging gives no area, so no rectangle is added.
                        If e.X = _User_Point_Start.X Or e.Y = _User_Point_Start.Y Then
                            _User_Drawing = False
                            _User_Points.Clear()
                            Map.Invalidate()
                            Return
                        End If

                        ' Five corners, with the last repeating the first, so the ring is closed.
                        ' They are taken in pixel order: start, start-X with end-Y, end, end-X
                        ' with start-Y, start.
                        Dim objCoordinates(4) As Coordinate

                        objCoordinates(0) = Map.PixelToProj(New System.Drawing.Point(_User_Point_Start.X, _User_Point_Start.Y))
                        objCoordinates(1) = Map.PixelToProj(New System.Drawing.Point(_User_Point_Start.X, e.Y))
                        objCoordinates(2) = Map.PixelToProj(New System.Drawing.Point(e.X, e.Y))
                        objCoordinates(3) = Map.PixelToProj(New System.Drawing.Point(e.X, _User_Point_Start.Y))
                        objCoordinates(4) = Map.PixelToProj(New System.Drawing.Point(_User_Point_Start.X, _User_Point_Start.Y))


                        _App.NetObjects.GISFunctions.CheckCoordinatesForPolygon(objCoordinates)

                        Dim objFeature As New Feature(_App.NetObjects.Factory.CreatePolygon(objCoordinates))

                        _FeatureSet_User_Polygons.Features.Add(objFeature)

                        _FeatureSet_User_Polygons.ProjectionString = _MapPROJ4

                        _User_Drawing = False
                        _User_Points.Clear()

                    Case clsMap.eMapFunction.EditFeatures

                        Dim objCoordinate As Coordinate
                        ' The vertex goes to the last MouseMove position, converted to map
                        ' coordinates.
                        objCoordinate = Map.PixelToProj(_User_Point_Current)

                        'suchen, ob ein Punkt gefunden werden kann
                        If _User_Edit_Point_Index > -1 Then

                            Dim objFeature As Feature

                            Select Case _User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Type
                                Case FeatureType.Polygon
                                    objFeature = CType(_FeatureSet_User_Polygons.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index), Feature)
                                    objFeature.Geometry.Coordinates(_User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index).X = objCoordinate.X
                                    objFeature.Geometry.Coordinates(_User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index).Y = objCoordinate.Y

                                    ' Polygon vertex 0 also has a closing copy at the end of the
                                    ' ring; both are moved together so the ring stays closed.
                                    If _User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index = 0 Then
                                        objFeature.Geometry.Coordinates(objFeature.Geometry.Coordinates.Count - 1).X = objCoordinate.X
                                        objFeature.Geometry.Coordinates(objFeature.Geometry.Coordinates.Count - 1).Y = objCoordinate.Y
                                    End If

                                    _FeatureSet_User_Polygons.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index) = objFeature

                                    SetUserEditPoints()

                                Case FeatureType.Line
                                    objFeature = CType(_FeatureSet_User_Lines.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index), Feature)
                                    objFeature.Geometry.Coordinates(_User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index).X = objCoordinate.X
                                    objFeature.Geometry.Coordinates(_User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index).Y = objCoordinate.Y

                                    _FeatureSet_User_Lines.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index) = objFeature

                                    SetUserEditPoints()

                                Case FeatureType.Point
                                    objFeature = CType(_FeatureSet_User_Points.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index), Feature)
                                    objFeature.Geometry.Coordinates(_User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index).X = objCoordinate.X
                                    objFeature.Geometry.Coordinates(_User_Edit_Points.Item(_User_Edit_Point_Index).Point_Index).Y = objCoordinate.Y

                                    _FeatureSet_User_Points.Features(_User_Edit_Points.Item(_User_Edit_Point_Index).Feature_Index) = objFeature

                                    SetUserEditPoints()

                            End Select

                            ' The selection ends with the release, so each drag moves only one
                            ' vertex.
                            _User_Edit_Point_Index = -1

                        End If

                End Select

        End Select


        ' Buttons and the map are refreshed after every release, whatever the button or mode.
        RefreshButtons()
        Map.Refresh()

    End Sub
#End Region

End Class
