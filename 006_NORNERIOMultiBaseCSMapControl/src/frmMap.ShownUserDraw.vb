' Shows the map form once it has loaded. It fills regions and maps, clears user drawings, selects
' the pan tool, sets the window title by control mode, and restores window state and vector
' visibility from the registry. In find-point display mode it then zooms to the best available
' target. The remaining handlers switch the drawing tool, zoom to all geometries, clear user
' objects, or collapse the search panel.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    Public Delegate Sub ApplyCoordinatesEventHandler()
    Public Delegate Sub ApplyGeometriesEventHandler()

    ''' <summary>
    ''' Neu anzeigen, nach dem Laden
    ''' </summary>
    Private Sub frmMap_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' _IsClosing stays True during setup and is reset only after the form is visible; the
            ' Catch does not reset it, so an exception in between leaves it True.
            _IsClosing = True

            'Vorgabe setzen
            If _MapControlModus = clsMap.eMapControlModus.Digitalisierung Then SetNewMapModus(clsMap.eMapModus.OverviewMap)

            ' Regions and maps are filled before user objects are cleared and the pan tool is
            ' selected.
            InsertRegionen()
            InsertMaps()

            ClearUserObjects()

            SetNewMapFunction(clsMap.eMapFunction.Pan)
            SetButtonsEnabled()

            'Titel anzeigen
            Select Case _MapControlModus
                Case clsMap.eMapControlModus.Digitalisierung
                    ' Without an application title the caption is the mode text alone, with no
                    ' leading separator.
                    If Application.Version.AppTitle <> "" Then
                        Me.Text = Application.Version.AppTitle & " - Geometrieobjekte digitalisieren"
                    Else
                        Me.Text = "Geometrieobjekte digitalisieren"
                    End If

                Case clsMap.eMapControlModus.Fundpunktanzeige
                    If Application.Version.AppTitle <> "" Then
                        Me.Text = Application.Version.AppTitle & " - Kartenanzeige"
                    Else
                        Me.Text = "Kartenanzeige"
                    End If

            End Select

            'Fensterzustand wieder herstellen
            Me.WindowState = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "WindowState", Me.WindowState)

            Me.Visible = True

            _IsClosing = False

            ' Lets pending window messages of the now visible form be processed before the zoom
            ' work below.
            System.Windows.Forms.Application.DoEvents()

            ' The PMF form is created only when none exists yet and the map type is PMF.
            If _frmPMF Is Nothing And _MapType = clsEnums.eMapTypes.PMF Then _frmPMF = New frmMapPMF

            ' Reads the Vector_Visible setting, passing "1" as the value to use when none is
            ' stored.
            cmdVectorVisible.Checked = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Vector_Visible", "1")

            If _Fundpunkt Is Nothing Then _FeatureSet_Fundpunkt.Features.Clear() 'zurücksetzen, falls Fundpunktauswahl geändert wurde

            Select Case _MapControlModus
                ' The zoom target is chosen in this order: the geometry extent, then the find
                ' point, then a raster number above zero, else the overview map. With no extent,
                ' no find point and _ZoomToRaster = 5, the item with value 5 is looked up in
                ' Raster, then in RasterGerman. If neither has it, the overview map is shown.
                Case clsMap.eMapControlModus.Fundpunktanzeige
                    'Neu zoomen
                    If Not _Geom_ZoomExtent Is Nothing Then
                        SetNewMapModus(clsMap.eMapModus.Map)
                        ZoomToRect(New Extent(_Geom_ZoomExtent.MinX, _Geom_ZoomExtent.MinY, _Geom_ZoomExtent.MaxX, _Geom_ZoomExtent.MaxY), _Geom_PROJ4)

                    ElseIf Not _Fundpunkt Is Nothing Then
                        SetNewMapModus(clsMap.eMapModus.Map)
                        ZoomToPoint(_Fundpunkt.GetCoordinate(_Fundpunkt.PROJ4, Nothing), _Fundpunkt.PROJ4)

                    ElseIf _ZoomToRaster > 0 Then
                        Dim rsi As clsRasterItem = _Bundesland.Raster.GetRasterItemByValue(_ZoomToRaster)
                        If rsi Is Nothing Then rsi = _Bundesland.RasterGerman.GetRasterItemByValue(_ZoomToRaster)
                        If rsi Is Nothing Then
                            SetNewMapModus(clsMap.eMapModus.OverviewMap)
                        Else
                            SetNewMapModus(clsMap.eMapModus.Map)
                            ZoomToRect(New Extent(rsi.Polygon.EnvelopeInternal.MinX, rsi.Polygon.EnvelopeInternal.MinY, rsi.Polygon.EnvelopeInternal.MaxX, rsi.Polygon.EnvelopeInternal.MaxY), rsi.PROJ4)
                        End If

                    Else
                        SetNewMapModus(clsMap.eMapModus.OverviewMap)

                    End If

            End Select

            _IsLoaded = False

        Catch ex As Exception
            ' Shows the inner exception when one exists, otherwise the whole exception.
            MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbCrLf & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString(), ex.ToString()), Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' [x] gedrückt
    ''' </summary>
    Private Sub SearchPlaces_CloseSearch() Handles SearchPlaces.CloseSearch
        ' Hides the search by collapsing the first panel of the split container.
        KryptonSplitContainer.Panel1Collapsed = True
    End Sub

    Private Sub cmdZoomToGeometries_Click(sender As Object, e As EventArgs) Handles cmdZoomToGeometries.Click
        ' Zooms to the extent of all geometries in their PROJ4 system. Nothing happens when no
        ' extent is set.
        If Not _Geom_ZoomExtent_All Is Nothing Then ZoomToRect(New Extent(_Geom_ZoomExtent_All.MinX, _Geom_ZoomExtent_All.MinY, _Geom_ZoomExtent_All.MaxX, _Geom_ZoomExtent_All.MaxY), _Geom_PROJ4)
    End Sub

    Private Sub cmdAddUserLine_Click(sender As Object, e As EventArgs) Handles cmdAddUserLine.Click
        ' Each draw button selects its drawing function, then updates which buttons are enabled.
        SetNewMapFunction(clsMap.eMapFunction.DrawLine)
        SetButtonsEnabled()
    End Sub

    Private Sub cmdAddUserPoint_Click(sender As Object, e As EventArgs) Handles cmdAddUserPoint.Click
        SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
        SetButtonsEnabled()
    End Sub

    Private Sub cmdAddUserPoly_Click(sender As Object, e As EventArgs) Handles cmdAddUserPoly.Click
        SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
        SetButtonsEnabled()
    End Sub

    Private Sub cmdAddUserRect_Click(sender As Object, e As EventArgs) Handles cmdAddUserRect.Click
        SetNewMapFunction(clsMap.eMapFunction.DrawRect)
        SetButtonsEnabled()
    End Sub

    Private Sub cmdClearUserObjects_Click(sender As Object, e As EventArgs) Handles cmdClearUserObjects.Click
        ClearUserObjects()
        ' The map is refreshed after clearing so that the display shows the removal.
        Me.Map.Refresh()
    End Sub

End Class
