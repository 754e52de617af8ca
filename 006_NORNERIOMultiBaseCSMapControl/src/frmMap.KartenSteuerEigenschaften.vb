' Switches the map between interaction functions and keeps the toolbar, status bar and drop-downs
' consistent with the form's state. Most button handlers call SetNewMapFunction first and
' SetButtonsEnabled second, because SetButtonsEnabled derives its checked states from
' _MapFunction. SetButtonsEnabled also reads the state set here and in other handlers:
' _MapControlModus, _Fundpunkt, the feature layers and _MapType. The search panel, overview raster
' events and map-type selection all end in ZoomToPoint, ZoomToRect or SetNewMapModus. TimerCoords
' carries the last mouse coordinate in its Tag, and the tick handler turns that into the
' status-bar coordinate and raster names.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.DATA
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Options
Imports DotSpatial
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports System.Data
Imports System.Reflection
Imports System.IO

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

#Region "Karten-Steuer-Eigenschaften"

#Region "Vordersgründige Moduse"

    ''' <summary>
    ''' Setzt die aktuelle Kartenfunktion.
    ''' </summary>
    ''' <param name="MapFunction"></param>
    ''' <remarks></remarks>
    Private Sub SetNewMapFunction(ByVal MapFunction As clsMap.eMapFunction)
        ' The new function is stored first and _User_Drawing is reset, so only the DrawLine and
        ' DrawPolygon cases turn drawing back on. Any exception is swallowed, which leaves
        ' whichever cursor and mode steps had already run.
        Try
            _MapFunction = MapFunction
            _User_Drawing = False

            Select Case _MapFunction

                Case clsMap.eMapFunction.DrawLine
                    Map.Cursor = Cursors.Cross
                    Cursor = Cursors.Arrow
                    ' FunctionMode.None keeps DotSpatial's own pan and zoom tools from acting on
                    ' mouse input. Clearing _User_Points makes each new line start with no
                    ' vertices.
                    Map.FunctionMode = FunctionMode.None                                                                        ' DIgitalisieren können wir jetzt selbst...
                    _User_Points.Clear()
                    _User_Drawing = True

                ' DrawPoint neither clears _User_Points nor sets _User_Drawing, so _User_Drawing
                ' stays False for points.
                Case clsMap.eMapFunction.DrawPoint
                    Map.Cursor = Cursors.Cross
                    Cursor = Cursors.Arrow
                    Map.FunctionMode = FunctionMode.None
                    'die Punktsetzung erfolgt dann im MouseDown Ereignis....

                Case clsMap.eMapFunction.DrawPolygon
                    Map.Cursor = Cursors.Cross
                    Cursor = Cursors.Arrow
                    Map.FunctionMode = FunctionMode.None                                                                        'dIgitalisieren können wir jetzt selbst...
                    _User_Points.Clear()
                    _User_Drawing = True

                ' DrawRect likewise leaves _User_Drawing False and keeps any earlier _User_Points.
                Case clsMap.eMapFunction.DrawRect
                    Map.Cursor = Cursors.Cross
                    Cursor = Cursors.Arrow
                    Map.FunctionMode = FunctionMode.None                                                                        'DIgitalisieren können wir jetzt selbst...

                ' Without _AllowEdit this case changes nothing visible. _MapFunction already reads
                ' SetPoint, while the map keeps its previous FunctionMode and cursor.
                Case clsMap.eMapFunction.SetPoint
                    If _AllowEdit Then
                        cmdSetPoint.Checked = True
                        cmdPan.Checked = False
                        Map.FunctionMode = FunctionMode.None
                        Map.Cursor = Cursors.Cross
                    End If

                ' The Pan and SetPoint buttons are set here directly. SetButtonsEnabled later
                ' recomputes them from _MapFunction anyway.
                Case clsMap.eMapFunction.Pan
                    cmdSetPoint.Checked = False
                    cmdPan.Checked = True
                    Map.Cursor = Cursors.Hand
                    Map.FunctionMode = FunctionMode.Pan

                ' Both zoom modes give the form and the map a hand cursor, unlike the drawing
                ' modes, which keep the form on the arrow.
                Case clsMap.eMapFunction.ZoomIn
                    Map.Cursor = Cursors.Hand
                    cmdSetPoint.Checked = False
                    cmdPan.Checked = False
                    Cursor = Cursors.Hand
                    Map.FunctionMode = FunctionMode.ZoomIn                                                                      'Dotspatial Zoom-In

                Case clsMap.eMapFunction.ZoomOut
                    Map.Cursor = Cursors.Hand
                    cmdSetPoint.Checked = False
                    cmdPan.Checked = False
                    Cursor = Cursors.Hand
                    Map.FunctionMode = FunctionMode.ZoomOut                                                                     'Dotspatial Zoom-Out

            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passt die Buttons an den aktuellen Modus an....
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetButtonsEnabled()
        ' Visibility comes from _MapControlModus and checked states from _MapFunction, so this
        ' must run after SetNewMapFunction. A modus other than the two cases only gets the common
        ' updates after the Select.
        Try

            Select Case _MapControlModus

                Case clsMap.eMapControlModus.Digitalisierung

                    cmdSetPoint.Visible = False
                    cmdDeletePoint.Visible = False

                    ' Each drawing button shows only if its permission flag is set, and the clear
                    ' button shows when at least one flag is. Example: lines and polygons allowed
                    ' gives line, polygon and clear visible, and point and rect hidden.
                    cmdAddUserLine.Visible = _AllowUserDrawLines
                    cmdAddUserPoint.Visible = _AllowUserDrawPoints
                    cmdAddUserPoly.Visible = _AllowUserDrawPolygons
                    cmdAddUserRect.Visible = _AllowUserDrawRects

                    cmdClearUserObjects.Visible = _AllowUserDrawLines Or _AllowUserDrawPoints Or _AllowUserDrawPolygons Or _AllowUserDrawRects

                    cmdZoomToPoint.Visible = False
                    cmdZoomToGeometries.Visible = False
                    cmdVectorVisible.Visible = False
                    ' cmdDeletePoint2 is hidden here, but the Fundpunktanzeige branch only sets
                    ' its Enabled, never its Visible.
                    cmdDeletePoint2.Visible = False

                    cmdApply.Text = "Geometrieobjekte übernehmen"

                    ' In digitising mode, applying is possible only once at least one user
                    ' geometry exists.
                    cmdApply.Enabled = UserGeometrieCount > 0
                    ' Each comparison yields a Boolean, so at most the one button matching the
                    ' current function is checked. None is checked while panning or zooming.
                    cmdAddUserLine.Checked = _MapFunction = clsMap.eMapFunction.DrawLine
                    cmdAddUserPoint.Checked = _MapFunction = clsMap.eMapFunction.DrawPoint
                    cmdAddUserPoly.Checked = _MapFunction = clsMap.eMapFunction.DrawPolygon
                    cmdAddUserRect.Checked = _MapFunction = clsMap.eMapFunction.DrawRect

                Case clsMap.eMapControlModus.Fundpunktanzeige

                    cmdSetPoint.Visible = True
                    cmdDeletePoint.Visible = True

                    cmdAddUserLine.Visible = False
                    cmdAddUserPoint.Visible = False
                    cmdAddUserPoly.Visible = False
                    cmdAddUserRect.Visible = False
                    cmdClearUserObjects.Visible = False

                    cmdZoomToPoint.Visible = True
                    cmdZoomToGeometries.Visible = True
                    cmdVectorVisible.Visible = True

                    cmdApply.Text = "Fundpunkt übernehmen"

                    ' Setting and deleting exclude each other. Set is enabled only while no
                    ' Fundpunkt exists, while delete and apply need one. All three require
                    ' _AllowEdit.
                    cmdSetPoint.Enabled = _Fundpunkt Is Nothing And _AllowEdit
                    cmdDeletePoint.Enabled = Not (_Fundpunkt Is Nothing) And _AllowEdit
                    cmdDeletePoint2.Enabled = Not (_Fundpunkt Is Nothing) And _AllowEdit
                    cmdSetPoint.Checked = _MapFunction = clsMap.eMapFunction.SetPoint
                    cmdApply.Enabled = (Not (_Fundpunkt Is Nothing)) And _AllowEdit

                    ' Zoom-to-point depends on the features in _Layer_Fundpunkt, not on the
                    ' _Fundpunkt field itself.
                    If _Layer_Fundpunkt.DataSet.Features.Count > 0 Then
                        cmdZoomToPoint.Enabled = True
                    Else
                        cmdZoomToPoint.Enabled = False
                    End If

                    ' The counts of the three layers are summed. Example: 0 points, 2 polygons and
                    ' 0 lines gives 2, which enables both geometry buttons. Only a total of 0
                    ' disables them.
                    If _Layer_Points.DataSet.Features.Count +
                       _Layer_Polygons.DataSet.Features.Count +
                       _Layer_PolyLines.DataSet.Features.Count > 0 Then

                        cmdZoomToGeometries.Enabled = True
                        cmdVectorVisible.Enabled = True
                    Else
                        cmdZoomToGeometries.Enabled = False
                        cmdVectorVisible.Enabled = False
                    End If

            End Select

            ' These states are set in every modus, after the modus-specific block.
            cmdZoomIn.Checked = _MapFunction = clsMap.eMapFunction.ZoomIn
            cmdZoomOut.Checked = _MapFunction = clsMap.eMapFunction.ZoomOut
            cmdPan.Checked = _MapFunction = clsMap.eMapFunction.Pan
            ' The search button counts as checked while the search panel (Panel1) is expanded.
            cmdSeachOrt.Checked = Not (KryptonSplitContainer.Panel1Collapsed)

            ' The extra save-picture button needs both the MagicMaps map type and the
            ' _App.Version.Entwicklung flag.
            If MapType = clsEnums.eMapTypes.MagicMaps And _App.Version.Entwicklung Then
                cmdSavePictureEx.Visible = True
            Else
                cmdSavePictureEx.Visible = False
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Suchfunktionalität"

    ''' <summary>
    ''' Wird ausgelöst, wenn in der Suchen-Ansicht ein Ort ausgewählt wird....
    ''' Zoomt dann auf den Ort.....
    ''' </summary>
    ''' <param name="Ort"></param>
    ''' <remarks></remarks>
    Private Sub SearchPlaces_OrtSelect(ByVal Ort As clsDataOrt) Handles SearchPlaces.OrtSelect
        ' Zooms to the chosen place in its own PROJ4, collapses the search panel, leaves overview
        ' mode if active, then refreshes the buttons. Errors here are logged through clsLog rather
        ' than swallowed.
        Try

            ZoomToPoint(New Coordinate(Ort.X, Ort.Y), Ort.PROJ4)
            KryptonSplitContainer.Panel1Collapsed = True

            'Popup-Control wieder unsichtbar machen....
            If _MapModus = clsMap.eMapModus.OverviewMap Then
                SetNewMapModus(clsMap.eMapModus.Map)
            End If

            SetButtonsEnabled()

        Catch ex As Exception
            clsLog.LogError(Assembly.GetExecutingAssembly, MethodBase.GetCurrentMethod, MethodBase.GetCurrentMethod.Name, ex, clsLog.eLogType.Error, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the search panel. Data is loaded only when the panel is about to open, so every
    ''' opening reloads it.
    ''' </summary>
    Private Sub ChangeSearchPlacesVisible()
        Try
            If KryptonSplitContainer.Panel1Collapsed Then
                ' Both cursors are saved and restored in Finally, so a failing LoadData still
                ' restores them. The exception then reaches the outer Catch, gets logged, and the
                ' panel stays collapsed.
                Dim orgCursor As Cursor = Me.Cursor
                Dim mapCursor As Cursor = Map.Cursor
                Cursor = Cursors.WaitCursor
                Map.Cursor = Cursors.WaitCursor
                Try
                    ' Without a region file, LoadData receives an empty path.
                    If Not (_RegionFile Is Nothing) Then
                        SearchPlaces.LoadData(_RegionFile.DataFilePath)
                    Else
                        SearchPlaces.LoadData("")
                    End If
                    SearchPlaces.PROJ4 = ""
                    SearchPlaces.Proxy = _Optionen.ProxySettings.Proxy
                    SearchPlaces.Application = _App
                Finally
                    Me.Cursor = orgCursor
                    Map.Cursor = mapCursor
                End Try
            End If
            ' The panel is toggled only after loading has succeeded.
            KryptonSplitContainer.Panel1Collapsed = Not KryptonSplitContainer.Panel1Collapsed

            cmdSeachOrt.Checked = Not KryptonSplitContainer.Panel1Collapsed
            ' Focus goes to the search control only when the panel has just opened.
            If Not KryptonSplitContainer.Panel1Collapsed Then SearchPlaces.SetFocus()

        Catch ex As Exception
            clsLog.LogError(Assembly.GetExecutingAssembly, MethodBase.GetCurrentMethod, MethodBase.GetCurrentMethod.Name, ex, clsLog.eLogType.Error, "", "")
        End Try
    End Sub

    Private Sub cmdSeachOrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeachOrt.Click
        ChangeSearchPlacesVisible()
    End Sub

#End Region

#Region "Kartenmodus ändern"
    ''' <summary>
    ''' Toggles between map and overview. Returning to the map is refused while the map extent
    ''' centre is exactly (0, 0). Example: a centre of X 0, Y 0 shows the message and stays in
    ''' overview, while any other centre switches.
    ''' </summary>
    Private Sub cmdMapModus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMapModus.Click

        Try
            Select Case _MapModus

                Case clsMap.eMapModus.Map
                    SetNewMapModus(clsMap.eMapModus.OverviewMap)

                Case clsMap.eMapModus.OverviewMap
                    ' Both coordinates must be zero. A centre of X 0, Y 5 already counts as a
                    ' chosen area.
                    If Map.Extent.Center.X = 0 And Map.Extent.Center.Y = 0 Then
                        MessageBox.Show("Es wurde bisher kein darzustellender Kartenbereich ausgewählt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        SetNewMapModus(clsMap.eMapModus.Map)
                    End If

            End Select
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Ereignisse der Raster-Übersicht"

    ''' <summary>
    ''' Shows the raster under the mouse as "value: name", or just the name when the value is blank.
    ''' Nothing, or an exception, clears both labels. Refresh repaints the status strip immediately
    ''' while the mouse keeps moving.
    ''' </summary>
    Private Sub OverViewMap_OverRasterItem(ByVal RasterItem As clsRasterItem) Handles OverViewMap.OverRasterItem
        Try
            If Not (RasterItem Is Nothing) Then
                stlMap.Text = ""
                ' Example: Value "12" and Name "Nord" show "12: Nord". A Value of only spaces
                ' shows "Nord". An empty name and blank value show "unbenanntes Raster".
                If RasterItem.Value.Trim <> "" Then
                    stlRasterItem.Text = RasterItem.Value & ": " & RasterItem.Name
                Else
                    stlRasterItem.Text = RasterItem.Name
                End If
                If stlRasterItem.Text = "" Then stlRasterItem.Text = "unbenanntes Raster"
                StatusStrip.Refresh()
            Else
                stlMap.Text = ""
                stlRasterItem.Text = ""
            End If
        Catch ex As Exception
            stlMap.Text = ""
            stlRasterItem.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Re-checks the state drop-down each time it opens, matching the clsBundesland in each
    ''' button's Tag by Name. Items that are not ToolStripButtons are skipped. With no _Bundesland
    ''' set, every button ends unchecked.
    ''' </summary>
    Private Sub cboBundeslaender_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBundeslaender.DropDownOpening
        Try
            For Each Item In cboBundeslaender.DropDownItems

                If TypeOf (Item) Is ToolStripButton Then
                    Dim TB As ToolStripButton = CType(Item, ToolStripButton)
                    ' Item is not typed, so Checked is set through late binding on the
                    ' ToolStripButton instance.
                    Item.Checked = False

                    If Not _Bundesland Is Nothing Then

                        Dim Land As clsBundesland = TryCast(TB.Tag, clsBundesland)

                        If Not Land Is Nothing Then
                            If Land.Name = _Bundesland.Name Then
                                Item.Checked = True
                            End If
                        End If
                    End If

                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Checks the item whose Tag equals the current selection of the active map type. Every
    ''' drop-down item must be a ToolStripButton: any other item raises a cast exception, the outer
    ''' Catch swallows it, and the remaining items stay as they were.
    ''' </summary>
    Private Sub cboMapType_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMapType.DropDownOpening
        Try

            Select Case _MapType

                Case clsEnums.eMapTypes.WebMapService
                    For Each Item As ToolStripButton In cboMapType.DropDownItems
                        ' Tag is an Object compared with a String, so the comparison is
                        ' late-bound.
                        If Item.Tag = _WMS_Gruppe Then Item.Checked = True Else Item.Checked = False
                    Next

                Case clsEnums.eMapTypes.MagicMaps
                    For Each Item As ToolStripButton In cboMapType.DropDownItems
                        If Item.Tag = _MagicMapsMap Then Item.Checked = True Else Item.Checked = False
                    Next


                Case clsEnums.eMapTypes.ArcReaderMap
                    Try
                        ' _frmPMF is created lazily, here and in cboMapType_Select, by whichever
                        ' handler runs first.
                        If _frmPMF Is Nothing Then _frmPMF = New frmMapPMF
                        For Each Item As ToolStripButton In cboMapType.DropDownItems
                            If Item.Tag = _frmPMF.PMFFile Then Item.Checked = True Else Item.Checked = False
                        Next

                    Catch pmf_ex As Exception
                        ' The inner exception is shown when present, otherwise the exception
                        ' itself.
                        MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbNewLine & vbNewLine & If(pmf_ex.InnerException, pmf_ex).ToString, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
            End Select

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when wired with AddHandler. The clicked item's Tag is
    ''' converted to a String region key.
    ''' </summary>
    Private Sub cboRegion_Select(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            SetNewRegion(CStr(sender.Tag))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A Tag that is not a clsBundesland is ignored without any message.
    ''' </summary>
    Private Sub cboBundeslaender_Select(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim Land As clsBundesland = TryCast(sender.Tag, clsBundesland)

            If Not Land Is Nothing Then
                SetNewBundesland(Land.Bundesland)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' What the clicked Tag means depends on the current _MapType, not on the item: a PMF file
    ''' path, a WMS group or a MagicMaps map.
    ''' </summary>
    Private Sub cboMapType_Select(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Select Case _MapType

                Case clsEnums.eMapTypes.ArcReaderMap

                    Try

                        If _frmPMF Is Nothing Then _frmPMF = New frmMapPMF

                        ' The file's existence is checked before loading, and a missing file gets
                        ' its own message.
                        If System.IO.File.Exists(sender.tag.ToString) Then
                            Dim Status As frmMapPMF.ePMFLoadStatus = _frmPMF.LoadPMFFile(sender.tag.ToString)

                            ' On success the map re-zooms to its unchanged view extents in
                            ' _MapPROJ4 and the handler returns. Any other status falls through to
                            ' the messages below.
                            If Status = frmMapPMF.ePMFLoadStatus.OK Then
                                ZoomToRect(Map.ViewExtents, _MapPROJ4)
                                Exit Sub
                            End If

                            ' Each failure status maps to one message. A status not listed shows
                            ' nothing.
                            Select Case Status
                                Case frmMapPMF.ePMFLoadStatus.ErrorFileNotFound, frmMapPMF.ePMFLoadStatus.ErrorOpenDocument
                                    MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbNewLine & vbNewLine & "Das ArcReader-Dokument konnte nicht geladen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                Case frmMapPMF.ePMFLoadStatus.ErrorIsNotPublished
                                    MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbNewLine & vbNewLine & "Das ArcReader-Dokument ist nicht gültig.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                Case frmMapPMF.ePMFLoadStatus.ErrorNoCRSFound
                                    MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbNewLine & vbNewLine & "Das ArcReader-Dokument besitzt kein gültiges Referenzsystem.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                Case frmMapPMF.ePMFLoadStatus.ErrorNotSpecified
                                    If _frmPMF.LoadError <> "" Then
                                        MessageBox.Show("Die ArcReader Kartenanzeige kann nicht geladen werden. Es ist ein Fehler beim Initialisieren des ArcReader-Dokumentes aufgetreten." & vbNewLine & vbNewLine & _frmPMF.LoadError, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Else
                                        MessageBox.Show("Die ArcReader Kartenanzeige kann nicht geladen werden. Es ist ein Fehler beim Initialisieren des ArcReader-Dokumentes aufgetreten.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If

                            End Select
                        Else
                            MessageBox.Show("Das gewählte ArdReader Projekt ist nicht verfügbar.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                    Catch pmf_ex As Exception
                        MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbNewLine & vbNewLine & If(pmf_ex.InnerException, pmf_ex).ToString, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End Try

                Case clsEnums.eMapTypes.WebMapService
                    ' The selected group is kept in the field and persisted under
                    ' "LastUsedWMSGruppe", then the map re-zooms to its unchanged extents.
                    _WMS_Gruppe = sender.Tag.ToString
                    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastUsedWMSGruppe", _WMS_Gruppe)
                    ZoomToRect(Map.ViewExtents, _MapPROJ4)

                Case clsEnums.eMapTypes.MagicMaps
                    ' Same pattern as WMS, persisted under "LastUsedMagicMapsMap".
                    _MagicMapsMap = sender.Tag.ToString
                    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastUsedMagicMapsMap", _MagicMapsMap)
                    ZoomToRect(Map.ViewExtents, _MapPROJ4)

            End Select


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds an extent from the raster polygon's envelope, zooms to it in the raster's PROJ4, then
    ''' switches to map mode. cmdZoomAll_Click reuses this.
    ''' </summary>
    Private Sub OverViewMap_RasterItemDoubleClick(ByVal RasterItem As clsRasterItem) Handles OverViewMap.RasterItemDoubleClick
        Try
            Dim ext As New Extent(RasterItem.Polygon.EnvelopeInternal)

            ZoomToRect(ext, RasterItem.PROJ4)

            SetNewMapModus(clsMap.eMapModus.Map)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switches to map mode before zooming, the reverse of the double-click order.
    ''' </summary>
    Private Sub OverViewMap_SelectBoxFinal(ByVal SelectBox As DotSpatial.Data.Extent, ByVal Proj4 As String) Handles OverViewMap.SelectBoxFinal
        Try
            SetNewMapModus(clsMap.eMapModus.Map)
            ZoomToRect(SelectBox, Proj4)
        Catch ex As Exception
            'Nix tun!
        End Try
    End Sub

#End Region

#Region "Timer für die Statler-Anzeige von Fließkommazahlen"

    ''' <summary>
    ''' Reads the coordinate left in TimerCoords.Tag. The timer disables itself only after a
    ''' complete update. Overview mode or an empty projection exits earlier, and an exception leaves
    ''' the timer running, so later ticks try again.
    ''' </summary>
    Private Sub TimerCoords_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCoords.Tick

        Try
            If _MapModus = clsMap.eMapModus.OverviewMap Then Exit Sub
            If _MapPROJ4.Trim = "" Then
                stlRasterItem.Text = ""
                stlCoordinates.Text = ""
                Exit Sub
            End If

            Dim Coord As Coordinate = TimerCoords.Tag

            ' Decimal places shrink with magnitude. Example: X 3512345.678 shows 0 decimals,
            ' 1234.5678 shows 1234.57, and 9.123456 shows 9.1235. Negative values always take the
            ' 4-decimal branch.
            If Coord.X > 100000 Or Coord.Y > 100000 Then
                stlCoordinates.Text = "X: " & Math.Round(Coord.X, 0) & ", Y: " & Math.Round(Coord.Y, 0)
            ElseIf Coord.X > 1000 Or Coord.Y > 1000 Then
                stlCoordinates.Text = "X: " & Math.Round(Coord.X, 2) & ", Y: " & Math.Round(Coord.Y, 2)
            Else
                stlCoordinates.Text = "X: " & Math.Round(Coord.X, 4) & ", Y: " & Math.Round(Coord.Y, 4)
            End If

            Dim RasterItem As clsRasterItem
            ' Deutschland is looked up in RasterGerman, and every other state in Raster.
            If _Bundesland.Bundesland = clsEnums.eBundeslaender.Deutschland Then
                RasterItem = _Bundesland.RasterGerman.GetRasterItemByGeo(Coord.X, Coord.Y, _MapPROJ4)
            Else
                RasterItem = _Bundesland.Raster.GetRasterItemByGeo(Coord.X, Coord.Y, _MapPROJ4)
            End If

            ' With no raster item found, the label keeps its previous text.
            If Not (RasterItem Is Nothing) Then
                stlRasterItem.Text = RasterItem.Name
            End If

            TimerCoords.Enabled = False

        Catch ex As Exception
            stlRasterItem.Text = ""
            stlCoordinates.Text = ""
        End Try

    End Sub

#End Region

#End Region

#Region "Fundpunkt-Bearbeitung"

    ''' <summary>
    ''' Clears both the field and the point's feature set, then repaints. Afterwards
    ''' SetButtonsEnabled re-enables setting and disables delete and apply. There is no Try block
    ''' here.
    ''' </summary>
    Private Sub cmdDeletePoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeletePoint.Click, cmdDeletePoint2.Click
        _Fundpunkt = Nothing
        _FeatureSet_Fundpunkt.Features.Clear()
        Map.Refresh()
        SetButtonsEnabled()
    End Sub

    ''' <summary>
    ''' The function is set before the buttons because SetButtonsEnabled reads _MapFunction.
    ''' </summary>
    Private Sub cmdSetPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetPoint.Click
        SetNewMapFunction(clsMap.eMapFunction.SetPoint)
        SetButtonsEnabled()
    End Sub

#End Region

#Region "Zoom-In und Zoom-Out"

    Private Sub cmdZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomIn.Click
        SetNewMapFunction(clsMap.eMapFunction.ZoomIn)
        SetButtonsEnabled()
    End Sub

    Private Sub cmdZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomOut.Click
        SetNewMapFunction(clsMap.eMapFunction.ZoomOut)
        SetButtonsEnabled()
    End Sub

#End Region

#Region "Zoom to Punkt, Rechteck und Standard"

    ''' <summary>
    ''' Acts only when a Fundpunkt exists, and zooms in that point's own PROJ4.
    ''' </summary>
    Private Sub cmdZoomToPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomToPoint.Click
        Try
            If Not (_Fundpunkt Is Nothing) Then
                ZoomToPoint(New Coordinate(_Fundpunkt.X, _Fundpunkt.Y), _Fundpunkt.PROJ4)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Takes the centre of the current view, which is read outside the Try. It finds the
    ''' RasterGerman item under that centre and reuses the double-click handler to zoom to it and
    ''' switch to map mode. With no item found, nothing happens.
    ''' </summary>
    Private Sub cmdZoomAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomAll.Click
        Dim Std As New Coordinate(Map.ViewExtents.Center.X, Map.ViewExtents.Center.Y)

        Try

            'Bundesübersicht....
            If Not _Bundesland.RasterGerman Is Nothing Then
                Dim RasterItem As clsRasterItem = _Bundesland.RasterGerman.GetRasterItemByGeo(Std.X, Std.Y, _MapPROJ4)
                If Not (RasterItem Is Nothing) Then OverViewMap_RasterItemDoubleClick(RasterItem)
            End If


        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
