' Handles file work for the map control: exporting a feature layer to a shapefile, saving and
' opening project files, adding shapefiles, images, layer files and WMS definitions as layers, and
' setting layer and selection symbols. Methods that take a file name fall back to a file dialog
' when it is empty, and they remember the last path in a registry setting. Opening a project first
' reads the stored projection from the file, then lets the serialization manager load it, then
' passes every layer and group through the Check_ routines, and finally reapplies the projection.
' The shared CoordSys object is reused as a converter between EPSG, PROJ4 and ESRI forms, so its
' state after each call is whatever the last From... call set. Loading methods set
' _LoadingInProgress and the wait cursor, and their Finally blocks reset both.
Imports DotSpatial.Symbology
Imports System.IO
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Xml

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl


#Region "Felder, Eigenschaften und Ereignisse"



#End Region


#Region "Export Shapefile"

    ''' <summary>
    ''' Writes a feature layer's features to a shapefile and returns the written path. It returns an
    ''' empty string when the layer is missing or is not a feature layer, when the dialog is
    ''' cancelled, when an existing target can't be removed, or when the file is missing after
    ''' saving. With an empty FileName, a dialog supplies the name, buffer width and target EPSG;
    ''' otherwise the parameters are used as given. The set that gets saved is the one
    ''' CopyFeatureSet returns, built with OnlySelected and BufferWidth.
    ''' </summary>
    Public Function ExportShapeFile(ByVal LayerKey As String, Optional ByVal FileName As String = "", Optional ByVal EPSG As Integer = 0, Optional ByVal OnlySelected As Boolean = False, Optional ByVal BufferWidth As Double = 0.0, Optional ByVal QueryLoadFile As Boolean = False) As String
        Dim oFeatureSet As DotSpatial.Data.FeatureSet = Nothing
        Dim oFeatureLayer As FeatureLayer
        Dim oFrmExportShapeFile As frmExportShapeFile = Nothing
        Dim iLayerEPGS As Integer = 0
        Dim cLayerPROJ4 As String = ""

        If LayerExists(LayerKey) = False Then Return ""
        If LayerIsFeatureLayer(LayerKey) = False Then Return ""
        oFeatureLayer = GetFeatureLayerByKey(LayerKey)
        ' The layer's EPSG and PROJ4 are read once up front. The EPSG pre-fills the dialog and
        ' decides whether reprojection is considered, and the PROJ4 string is the source system if
        ' reprojection happens.
        iLayerEPGS = GetLayerEPSG(LayerKey)
        cLayerPROJ4 = GetLayerPROJ4(LayerKey)

        If FileName.Trim() = "" Then
            oFrmExportShapeFile = New frmExportShapeFile
            With oFrmExportShapeFile
                ' GetFileName receives the layer file's folder, its base name with _Export
                ' appended and its extension; for example, roads.shp yields the parts roads_Export
                ' and .shp.
                .FileName = GetFileName(Path.GetDirectoryName(oFeatureLayer.FeatureSet.Filename), Path.GetFileNameWithoutExtension(oFeatureLayer.FeatureSet.Filename) & "_Export", Path.GetExtension(oFeatureLayer.FeatureSet.Filename))
                .EPSG = iLayerEPGS
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    FileName = .FileName
                    BufferWidth = .Buffer
                    ' The dialog's EPSG replaces the parameter only when it is positive, so a zero
                    ' from the dialog keeps the caller's EPSG.
                    If .EPSG > 0 Then EPSG = .EPSG
                End If
            End With
            ' Cancelling leaves FileName empty, and the next check turns that into an empty
            ' return.
            oFrmExportShapeFile.Dispose()
        End If
        If FileName.Trim() = "" Then Return ""
        ' Any existing shapefile at the target is removed first; if the main file still exists
        ' afterwards, the export stops instead of overwriting it.
        NORNERIO.Standard.GIS.clsFunctions.DeleteShapeFile(FileName)
        If System.IO.File.Exists(FileName) Then Return ""
        oFeatureSet = CopyFeatureSet(oFeatureLayer, OnlySelected, BufferWidth)
        ' Reprojection runs only when a target EPSG above 0 is given, differs from the layer's and
        ' the resulting PROJ4 differs from the layer's PROJ4 string.
        If EPSG > 0 AndAlso iLayerEPGS <> EPSG Then
            ' FromEPSG loads the target system into the shared CoordSys, whose PROJ4String then
            ' becomes the projection target; the layer's stored PROJ4 string is the source. If the
            ' requested EPSG equals the layer's EPSG, this block is skipped entirely.
            CoordSys.FromEPSG(EPSG)
            If CoordSys.IsEqual(cLayerPROJ4.Trim()) = False Then Proj.ProjectFeatureSet(oFeatureSet, cLayerPROJ4, CoordSys.PROJ4String)
        End If
        ' SaveAs is called with overwrite set to True. The .prj file is then written from whatever
        ' system CoordSys holds, which is the target system only when the block above ran
        ' FromEPSG.
        oFeatureSet.SaveAs(FileName, True)
        CoordSys.WritePRJFile(FileName)
        If System.IO.File.Exists(FileName) = True Then
            ' The prompt appears only when QueryLoadFile is True and the file exists; answering
            ' Yes adds the file as a new layer and redraws the map.
            If QueryLoadFile = True Then
                If MessageBox.Show("Möchten Sie die erstellte Shape-Datei Ihrem Projekt hinzufügen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    AddLayer_File(FileName)
                    RefreshMap()
                End If
            End If
            Return FileName
        Else
            Return ""
        End If

    End Function

#End Region

    ''' <summary>
    ''' Saves the current project as a .dspx file through the serialization manager. Without a
    ''' FileName, a save dialog starts in the folder of the last project path stored in the
    ''' registry, and the chosen path becomes the new stored value. Cancelling or an empty name
    ''' exits without saving.
    ''' </summary>
    Public Sub SaveProjectFile(Optional ByVal FileName As String = "")
        Dim oSaveFileDialog As New System.Windows.Forms.SaveFileDialog

        If FileName.Trim() = "" Then
            Using oSaveFileDialog
            With oSaveFileDialog
                .Filter = "Desktop-GIS Projekt|*.dspx"
                .FilterIndex = 1
                ' FileName is reused here for the start folder: the stored path is cut down to its
                ' directory before the dialog shows, then overwritten with the chosen file.
                FileName = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastProjectFile", "")
                If FileName <> "" Then
                    Dim oFileInfo As New FileInfo(FileName)
                    FileName = oFileInfo.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Desktop-GIS Projekt speichern..."
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.dspx"
                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
                Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastProjectFile", FileName)
            End With
            End Using
        End If

        ' An existing file is deleted before saving, so the project goes into a fresh file; if the
        ' file still exists afterwards, a message is shown and nothing is saved.
        If System.IO.File.Exists(FileName) = True Then System.IO.File.Delete(FileName)
        If System.IO.File.Exists(FileName) = True Then
            MessageBox.Show("Ein bereits bestehende Datei konnte nicht gelöscht werden.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' The wait cursor covers only the serialization call.
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        AppManager.SerializationManager.SaveProject(FileName)

        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Keeps _MapProjectionData in step with the map's projection. The PROJ4 text is trimmed and
    ''' compared case-insensitively, so caption, EPSG and the metric flag are recomputed through
    ''' CoordSys only when the projection string has changed. With no layers or no projection, the
    ''' comparison string is empty and the cached fields are reset to empty, zero and False; those
    ''' then match the empty string, so the update is skipped.
    ''' </summary>
    Private Sub CheckMapProjectionData()
        ' Prüfung und ggf. Update der aktuellen Projektion
        Dim cProjectionProj4 As String = ""
        If Map.Layers.Count > 0 Then
            If Map.Projection IsNot Nothing Then
                cProjectionProj4 = Map.Projection.ToProj4String().Trim().ToLower()
            End If
        End If
        If cProjectionProj4 = "" Then
            With _MapProjectionData
                .MapProjectionCaption = ""
                .MapProjectionEPSG = 0
                .MapProjectionMetrisch = False
                .MapProjectionProj4 = ""
            End With
        End If
        If _MapProjectionData.MapProjectionProj4.Trim().ToLower() <> cProjectionProj4.Trim().ToLower() Then
            ' CoordSys is reloaded from the map's PROJ4 string to derive the name, EPSG and metric
            ' flag; an empty name falls back to a caption of "PROJ4: " plus the raw string.
            CoordSys.FromPROJ4String(Map.Projection.ToProj4String())
            With _MapProjectionData
                .MapProjectionCaption = CoordSys.Name.Trim()
                If .MapProjectionCaption.Trim() = "" Then .MapProjectionCaption = "PROJ4: " & Map.Projection.ToProj4String()
                .MapProjectionEPSG = CoordSys.EPSG
                .MapProjectionMetrisch = CoordSys.IsMetrisch
                .MapProjectionProj4 = Map.Projection.ToProj4String()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Loads a .dspx project. The file's text is first scanned for a member element named
    ''' ProjectionEsriString, then the serialization manager opens the project and every layer and
    ''' group goes through the Check_ routines. Finally, if the scanned ESRI string maps to a
    ''' positive EPSG, it becomes the map frame's projection and refreshes the cached projection
    ''' data and the status bar.
    ''' </summary>
    Public Sub OpenProjectFile(Optional ByVal FileName As String = "")
        Dim oOpenFileDialog As New System.Windows.Forms.OpenFileDialog
        Dim oCoordSystemTemp As New NORNERIO.Standard.GIS.clsCoordinateSystem()
        Dim cFileContentText As String = ""

        ' Ermittlung Dateiname
        If FileName.Trim() = "" Then
            Using oOpenFileDialog
            With oOpenFileDialog
                .Filter = "Desktop-GIS Projekt|*.dspx"
                .FilterIndex = 1
                ' As in SaveProjectFile, the stored last project path only supplies the dialog's
                ' start folder, and a successful choice overwrites it.
                FileName = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastProjectFile", "")
                If FileName <> "" Then
                    Dim oFileInfo As New FileInfo(FileName)
                    FileName = oFileInfo.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Desktop-GIS Projekt laden..."
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.dspx"
                .CheckFileExists = True
                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
                Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastProjectFile", FileName)
            End With
            End Using
        End If

        ' A missing file makes the method exit silently, also for names passed in directly.
        If System.IO.File.Exists(FileName) = False Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Lese den Inhalt der Datei und lese die Daten als XML aus einem Memory-Stream
        Dim reader As New StreamReader(FileName)
        ' The whole file is read as text and re-encoded as UTF-16 bytes into a memory stream, so
        ' the XML scan works on an in-memory copy and the file's reader is closed before the
        ' project is opened.
        cFileContentText = reader.ReadToEnd()
        reader.Close()

        Dim stream = New MemoryStream(System.Text.Encoding.GetEncoding("utf-16").GetBytes(cFileContentText))

        ' CloseInput = True makes sure the internal stream and file handles get closed when reader is disposed
        Dim settings = New XmlReaderSettings With {
                        .IgnoreComments = True,
                        .IgnoreWhitespace = True,
                        .CloseInput = True
                        }

        Dim Reader2 = XmlReader.Create(stream, settings)


        ' Ermittle aktuelle Projektion aus Metadaten
        ' <member name="ProjectionEsriString" value="PROJCS[&quot;DHDN_3_Degree_Gauss_Zone_4&quot;,GEOGCS[&quot;GCS_DHDN&quot;,DATUM[&quot;D_Deutsches_Hauptdreiecksnetz&quot;,SPHEROID[&quot;Bessel_1841&quot;,6377397.155,299.1528128]],PRIMEM[&quot;Greenwich&quot;,0.0],UNIT[&quot;Degree&quot;,0.017453292519943295]],PROJECTION[&quot;Transverse_Mercator&quot;],PARAMETER[&quot;latitude_of_origin&quot;,0.0],PARAMETER[&quot;central_meridian&quot;,12.0],PARAMETER[&quot;scale_factor&quot;,1.0],PARAMETER[&quot;false_easting&quot;,4500000.0],PARAMETER[&quot;false_northing&quot;,0.0],UNIT[&quot;Meter&quot;,1.0]]" />
        Dim cESRIProjString As String = ""
        With Reader2
            ' Every element is visited. Each member element whose name attribute matches
            ' ProjectionEsriString (ignoring case) overwrites cESRIProjString, so the last match
            ' wins and no match leaves it empty.
            Do While .Read()
                Select Case .NodeType
                    Case XmlNodeType.Element '  This node is an element. 
                        If .Name.Trim().ToLower() = "member".Trim().ToLower Then ' Member-Header gefunden
                            If .GetAttribute("name").Trim().ToLower = "ProjectionEsriString".Trim().ToLower() Then
                                cESRIProjString = .GetAttribute("value")
                                ' Any literal &quot; left in the value becomes a double quote, so
                                ' the string reads as an ESRI projection definition.
                                cESRIProjString = cESRIProjString.Replace("&quot;", Chr(34))
                            End If
                        End If
                End Select
            Loop
        End With
        Reader2.Close()

        ' The projection scan has finished and closed its reader before the project is opened
        ' here.
        AppManager.SerializationManager.OpenProject(FileName)

        ' Layers from the project pass through the key, projection, context-menu and handler
        ' checks; groups get the same checks except the projection check.
        For Each oLayer As IMapLayer In Map.GetAllLayers()
            Check_LayerKey(oLayer)
            Check_LayerProjection(oLayer)

            Check_ContextMenu(oLayer)
            Check_Handlers(oLayer)
        Next
        For Each oGroup As IMapLayer In Map.GetAllGroups()
            Check_LayerKey(oGroup)
            Check_ContextMenu(oGroup)
            Check_Handlers(oGroup)
        Next

        ' ESRI Projektion aktualisieren, wenn ESRI-Projections-String ermittel werden kann
        If cESRIProjString.Trim() <> "" Then
            oCoordSystemTemp.FromESRIString(cESRIProjString.Trim())
            ' The stored projection is applied only when CoordSys resolves it to a positive EPSG;
            ' otherwise the map projection is left as it is after loading.
            If oCoordSystemTemp.EPSG > 0 Then
                Map.MapFrame.Projection = oCoordSystemTemp.ProjInfo
                ' Aktualisiere Property: Case Projection, Daten aus Projection
                CoordSys.FromPROJ4String(Map.Projection.ToProj4String())
                With _MapProjectionData
                    .MapProjectionCaption = CoordSys.Name.Trim()
                    If .MapProjectionCaption.Trim() = "" Then .MapProjectionCaption = "PROJ4: " & Map.Projection.ToProj4String()
                    .MapProjectionEPSG = CoordSys.EPSG
                    .MapProjectionMetrisch = CoordSys.IsMetrisch
                    .MapProjectionProj4 = Map.Projection.ToProj4String()
                End With
                SetStatusBarText(Map_Control.eStatusBarText.Projection, ProjectionCaption, True)
            End If
        End If

        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Adds a column to a feature layer's attribute table. A missing layer, a non-feature layer,
    ''' Nothing, or a column name already present makes this a no-op. A DataColumn that already
    ''' belongs to another table makes Columns.Add throw, and that exception is not caught here.
    ''' </summary>
    Public Sub AddColumn(ByVal LayerKey As String, ByVal Column As DataColumn)

        If LayerExists(LayerKey) = False Then Exit Sub
        If LayerIsFeatureLayer(LayerKey) = False Then Exit Sub
        If Column Is Nothing Then Exit Sub
        If GetFeatureLayerByKey(LayerKey).FeatureSet.DataTable.Columns.Contains(Column.ColumnName) = True Then Exit Sub
        GetFeatureLayerByKey(LayerKey).FeatureSet.DataTable.Columns.Add(Column)

    End Sub

#Region "Projekt: Info"

#End Region

#Region "Map"

    ''' <summary>
    ''' Adds several files as layers and returns True when the loop completes. A Nothing list is
    ''' treated as empty, and an empty list opens a multi-select dialog whose choices are appended
    ''' to the list passed in. The loop returns False at the first file that doesn't exist or is
    ''' already loaded, and files added before it stay on the map. Exceptions also yield False, and
    ''' the Finally block resets the cursor, the loading flag and the status text in every case.
    ''' </summary>
    Public Function AddLayer_Files(ByVal FileNames As List(Of String), Optional ByVal DoRefreshMap As Boolean = False) As Boolean
        Dim oOpenFileDialog As New System.Windows.Forms.OpenFileDialog
        Dim oFile As FileInfo
        Dim cFileName, cInitialDirectory As String

        Try
            If FileNames Is Nothing Then FileNames = New List(Of String)

            If FileNames.Count = 0 Then

                Using oOpenFileDialog
                With oOpenFileDialog
                    .Filter = "Alle unterstützten Formate|*.shp;*.jpg;*.tif;*.png;*.gif;*.mws;*.pmf;*.mwsx;*.dslx"
                    .FilterIndex = 1
                    cInitialDirectory = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastOpenFile", "")
                    If cInitialDirectory <> "" Then
                        oFile = New FileInfo(cInitialDirectory)
                        cInitialDirectory = oFile.DirectoryName
                    End If
                    .Multiselect = True
                    .InitialDirectory = cInitialDirectory
                    .Title = "Dateien hinzufügen..."
                    .CheckPathExists = True
                    .RestoreDirectory = True
                    .DefaultExt = "*.*"
                    .CheckFileExists = True
                    If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return False
                    If .FileNames.Length = 0 Then Return False
                    For Each cFileName In .FileNames
                        ' The setting is saved once per selected file, so the last file in the
                        ' selection is the one remembered.
                        Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastOpenFile", cFileName)
                        FileNames.Add(cFileName)
                    Next
                End With
                End Using

            End If

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _LoadingInProgress = True
            _LoadingErrors.Clear()


            ' The key returned by AddLayer_File is not checked, so a file that yields no layer
            ' there still lets the loop continue towards True.
            For Each cFileName In FileNames

                If System.IO.File.Exists(cFileName) = False Then Return False
                If LayerExistsByFile(cFileName) = True Then Return False
                SetStatusBarText(eStatusBarText.Status, "Öffne Datei: " & System.IO.Path.GetFileName(cFileName), True)
                AddLayer_File(cFileName)

            Next

            _LoadingInProgress = False
            If DoRefreshMap = True Then RefreshMap()

            AddLayer_Files = True


        Catch ex As Exception
            AddLayer_Files = False
        Finally
            _LoadingInProgress = False
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            SetStatusBarText(eStatusBarText.Status, "", True)
        End Try

    End Function

    ''' <summary>
    ''' Adds one file as a map layer and returns the new layer's key. It returns an empty string
    ''' when no file is chosen, the file doesn't exist, a layer for it already exists, the extension
    ''' matches no Case, a WMS file has no base URL, or an exception occurs. The lowercased
    ''' extension picks the loader: .dslx layer files, .shp shapefiles, image formats, or .mws/.mwsx
    ''' WMS definitions.
    ''' </summary>
    Public Function AddLayer_File(ByVal FileName As String, Optional ByVal DoRefreshMap As Boolean = False, Optional ByVal AddPositionTop As Boolean = False) As String

        Dim oOpenFileDialog As New System.Windows.Forms.OpenFileDialog
        Dim oFile As System.IO.FileInfo
        Dim oLayer As IMapLayer = Nothing
        Dim oFeatureSet As IFeatureSet
        Dim oWebMapService As NORNERIO.Standard.GIS.clsWMSService = Nothing

        Try
            If FileName.Trim() = "" Then

                Using oOpenFileDialog
                With oOpenFileDialog
                    .Filter = "Alle unterstützten Formate|*.shp;*.jpg;*.tif;*.png;*.gif;*.mws;*.pmf;*.mwsx;*.dslx"
                    .FilterIndex = 1
                    FileName = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastOpenFile", "")
                    If FileName <> "" Then
                        oFile = New FileInfo(FileName)
                        FileName = oFile.DirectoryName
                    End If
                    .Multiselect = False
                    .InitialDirectory = FileName
                    .Title = "Datei hinzufügen..."
                    .CheckPathExists = True
                    .RestoreDirectory = True
                    .DefaultExt = "*.*"
                    .CheckFileExists = True
                    If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return ""
                    If .FileNames.Length = 0 Then Return ""
                    Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastOpenFile", .FileName)
                    FileName = .FileName
                End With
                End Using

            End If


            SetWaitCursor(True)
            _LoadingInProgress = True
            ' The existence and duplicate checks run after the wait cursor is set; the Finally
            ' block restores the cursor on these early returns as well.
            If System.IO.File.Exists(FileName) = False Then Return ""
            If LayerExistsByFile(FileName) = True Then Return ""
            SetStatusBarText(eStatusBarText.Status, "Öffne Datei: " & System.IO.Path.GetFileName(FileName), True)


            Select Case Path.GetExtension(FileName).Trim.ToLower

                Case ".dslx"
                    oLayer = LayerFromFile(FileName)
                    If oLayer IsNot Nothing Then
                        If TypeOf oLayer Is FeatureLayer Then
                            ' A .dslx layer can point at a shapefile that is already on the map,
                            ' so that underlying file is checked for duplicates again before the
                            ' layer is added.
                            If LayerExistsByFile(CType(oLayer, FeatureLayer).FeatureSet.Filename.Trim()) = True Then Return ""
                        End If
                        Map.Layers.Add(oLayer)
                    End If

                Case ".shp"
                    oFeatureSet = FeatureSet.OpenFile(FileName)
                    oFeatureSet.FillAttributes()

                    ' The projection is read from the ESRI .prj file beside the shapefile through
                    ' the shared CoordSys and replaces whatever projection the feature set opened
                    ' with.
                    CoordSys.FromESRIPRJFile(FileName)
                    oFeatureSet.Projection = CoordSys.ProjInfo

                    ' Layers.Add on a feature set returns the layer it creates, and the method's
                    ' returned key comes from that layer.
                    oLayer = Map.Layers.Add(oFeatureSet)

                ' Imagelayer erzeugen und zur Karte hinzufügen
                Case ".jpeg", ".jpg", ".png", ".bmp", ".tif", ".tiff", ".sid"
                    ' The image layer receives only its file name before it is added to the map
                    ' directly.
                    Dim oImgLayer As New DotSpatial.Controls.ImageLayer()
                    oImgLayer.Filename = FileName
                    Dim layers As New List(Of IMapLayer)
                    layers.Add(oImgLayer)
                    Me.Map.Layers.Add(oImgLayer)
                    oLayer = oImgLayer


                Case ".mws", ".mwsx"
                    oWebMapService = New NORNERIO.Standard.GIS.clsWMSService(FileName)
                    ' An empty BasisURL after reading the file counts as an unusable definition,
                    ' so an empty key is returned before anything is added.
                    If oWebMapService.BasisURL.Trim() = "" Then Return ""
                    ' The layer that AddLayer_WMS returns goes through the same context-menu check
                    ' as the other cases.
                    oLayer = AddLayer_WMS(oWebMapService, False)

            End Select

            ' The layer gets the legend menu (attribute table, labels) that a project's layers get.
            If oLayer IsNot Nothing Then Check_ContextMenu(oLayer)
            _LoadingInProgress = False
            If DoRefreshMap = True Then RefreshMap()
            If oLayer IsNot Nothing Then
                Return oLayer.Key
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        Finally
            _LoadingInProgress = False
            RefreshButtons()
            SetWaitCursor(False)
            SetStatusBarText(eStatusBarText.Status, "", True)
        End Try

    End Function

    ''' <summary>
    ''' Redraws the map inside a SuspendLayout/ResumeLayout pair and updates the status bar. When
    ''' NewExtent is given, it becomes the view extent before the redraw; otherwise the extent is
    ''' left unchanged. The projection caption in the status bar is refreshed on every call.
    ''' </summary>
    Public Sub RefreshMap(Optional ByVal NewExtent As DotSpatial.Data.Extent = Nothing)
        Dim bMapHasLayers As Boolean = True
        Dim oProjection As DotSpatial.Projections.ProjectionInfo = Nothing

        Map.SuspendLayout()
        SetStatusBarText(eStatusBarText.Status, "Lade Daten...", True)
        If Map.Layers.Count = 0 Then bMapHasLayers = False

        ' Projection Null-Prüfung vor dem Zuweisen der Projection
        If oProjection Is Nothing = False Then Map.Projection = oProjection

        If NewExtent Is Nothing = False Then
            Map.ViewExtents = NewExtent
        Else
            If bMapHasLayers = False And Map.Layers.Count > 0 Then
                If Map.GetMaxExtent(False).IsEmpty() = False Then Map.ViewExtents.SetValues(Map.GetMaxExtent(False).MinX, Map.GetMaxExtent(False).MinY, Map.GetMaxExtent(False).MaxX, Map.GetMaxExtent(False).MaxY)
            End If
        End If
        ' Passing the control's display rectangle redraws the whole visible area, and the
        ' Invalidate after ResumeLayout repaints it.
        Map.RefreshMap(Map.DisplayRectangle)
        ' Aktualisierung der Projektions-Information in der Statuszeile
        SetStatusBarText(eStatusBarText.Projection, ProjectionCaption, True)

        Map.ResumeLayout(True)
        Map.Invalidate()
        SetStatusBarText(eStatusBarText.Status, "", True)

    End Sub

#End Region

#Region "Layer => Main"

    ''' <summary>
    ''' Replaces a feature layer's symbolizer according to its geometry type and sets its legend
    ''' text. Lines use LineColor and LineWidth; points become ellipses PointSize wide and high in
    ''' PointColor; polygons use the line settings as outline plus FillColor. Other feature types
    ''' keep their symbolizer but still receive the caption, and parameters that don't apply to a
    ''' type are ignored.
    ''' </summary>
    Public Sub SetFeatureLayerSymbolizer(ByVal LayerKey As String, ByVal PointColor As Color, ByVal PointSize As Integer, ByVal LineColor As Color, ByVal LineWidth As Integer, ByVal FillColor As Color, ByVal LayerCaption As String)

        If LayerExists(LayerKey) = False Then Exit Sub
        If LayerIsFeatureLayer(LayerKey) = False Then Exit Sub

        Dim oFeatureLayer As FeatureLayer = GetFeatureLayerByKey(LayerKey)
        oFeatureLayer.LegendText = LayerCaption

        Select Case oFeatureLayer.FeatureSet.FeatureType
            Case FeatureType.Line
                Dim oLineSymbolizer As New LineSymbolizer
                oLineSymbolizer.SetOutline(LineColor, LineWidth)
                oFeatureLayer.Symbolizer = oLineSymbolizer

            Case FeatureType.Point, FeatureType.MultiPoint
                Dim oPointSymbolizer As New PointSymbolizer()
                Dim oSymbol As New SimpleSymbol()
                With oSymbol
                    .PointShape = PointShape.Ellipse
                    .Size = New DotSpatial.Symbology.Size2D(PointSize, PointSize)
                    .Color = PointColor
                End With
                ' Clearing the list before adding makes the ellipse the only symbol of the point
                ' symbolizer.
                oPointSymbolizer.Symbols.Clear()
                oPointSymbolizer.Symbols.Add(oSymbol)
                oFeatureLayer.Symbolizer = oPointSymbolizer

            Case FeatureType.Polygon
                Dim oPolySymbolizer As New PolygonSymbolizer()
                oPolySymbolizer.SetOutline(LineColor, LineWidth)
                oPolySymbolizer.SetFillColor(FillColor)
                oFeatureLayer.Symbolizer = oPolySymbolizer

        End Select

    End Sub

#End Region

#Region "Selection"

    ''' <summary>
    ''' Applies the per-layer overload below to each feature layer that GetAllLayers returns; other
    ''' layer types are skipped.
    ''' </summary>
    Private Sub SetSelectionSymbolizer()
        For Each oLayer As DotSpatial.Symbology.ILayer In Map.GetAllLayers()
            If TypeOf oLayer Is DotSpatial.Symbology.IFeatureLayer Then SetSelectionSymbolizer(CType(oLayer, DotSpatial.Symbology.FeatureLayer))
        Next
    End Sub
    ''' <summary>
    ''' Derives a selection symbolizer from a copy of the layer's normal symbolizer, so selected
    ''' features keep their style but take _SelectionColor and stand out through extra width. For
    ''' lines, a width below 2 becomes 2 and any other width grows by one; for example, 1 becomes 2
    ''' and 3 becomes 4.
    ''' </summary>
    Private Sub SetSelectionSymbolizer(ByVal oLayer As DotSpatial.Symbology.FeatureLayer)
        Dim lOpacity As Single

        Select Case oLayer.FeatureSet.FeatureType
            Case FeatureType.Line
                Dim oLineSymbolizer As New LineSymbolizer
                oLineSymbolizer.CopyProperties(oLayer.Symbolizer)
                If oLineSymbolizer.GetWidth < 2 Then
                    oLineSymbolizer.SetOutline(_SelectionColor, 2)
                Else
                    oLineSymbolizer.SetOutline(_SelectionColor, oLineSymbolizer.GetWidth + 1)
                End If
                oLayer.SelectionSymbolizer = oLineSymbolizer

            Case FeatureType.Point, FeatureType.MultiPoint
                Dim oPointSymbolizer As New PointSymbolizer()
                oPointSymbolizer.CopyProperties(oLayer.Symbolizer)
                oPointSymbolizer.SetFillColor(_SelectionColor)
                oLayer.SelectionSymbolizer = oPointSymbolizer

            Case FeatureType.Polygon
                Dim oPolySymbolizer As New PolygonSymbolizer()
                oPolySymbolizer.CopyProperties(oLayer.Symbolizer)
                ' Each pattern is handled separately. A SimplePattern keeps its opacity while
                ' taking the selection color; when that opacity is 0, the fill stays invisible and
                ' only the widened outline shows the selection. Other pattern types recolour the
                ' whole fill and widen the outline. The widening happens once per qualifying
                ' pattern: with an outline width of 1 and two hollow simple patterns, the first
                ' pass sets 2 and the second sets 3.
                For iPatterns As Integer = 0 To oPolySymbolizer.Patterns.Count - 1
                    If TypeOf oPolySymbolizer.Patterns(iPatterns) Is DotSpatial.Symbology.SimplePattern Then
                        ' Opacity is saved before SetFillColor and written back afterwards, so the
                        ' pattern's original transparency survives the recolouring.
                        lOpacity = CType(oPolySymbolizer.Patterns(iPatterns), DotSpatial.Symbology.SimplePattern).Opacity
                        CType(oPolySymbolizer.Patterns(iPatterns), DotSpatial.Symbology.SimplePattern).SetFillColor(_SelectionColor)
                        CType(oPolySymbolizer.Patterns(iPatterns), DotSpatial.Symbology.SimplePattern).Opacity = lOpacity
                        If lOpacity = 0 Then
                            If oPolySymbolizer.GetOutlineWidth < 2 Then
                                oPolySymbolizer.SetOutline(_SelectionColor, 2)
                            Else
                                oPolySymbolizer.SetOutline(_SelectionColor, oPolySymbolizer.GetOutlineWidth + 1)
                            End If
                        End If
                    Else
                        oPolySymbolizer.SetFillColor(_SelectionColor)
                        If oPolySymbolizer.GetOutlineWidth < 2 Then
                            oPolySymbolizer.SetOutline(_SelectionColor, 2)
                        Else
                            oPolySymbolizer.SetOutline(_SelectionColor, oPolySymbolizer.GetOutlineWidth + 1)
                        End If
                    End If
                Next
                oLayer.SelectionSymbolizer = oPolySymbolizer

        End Select

    End Sub

#End Region

#Region "Mapwindow Eigenschaften"


#End Region

#Region "Export"


#End Region

#Region "Show & Close"

    ''' <summary>
    ''' Hides the attribute table by collapsing the second panel of its splitter.
    ''' </summary>
    Public Sub CloseDataTable()
        SplitterDataTable.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Hides the identify panel, clears the identify key, empties each of the four identify feature
    ''' sets that exist, and then refreshes the map.
    ''' </summary>
    Public Sub CloseIdentify()

        SplitterIdentify.Panel2Collapsed = True
        ' The second = is a comparison, so the splitter stays visible exactly when its Panel1 is
        ' not collapsed; with both panels collapsed, it is hidden.
        SplitterIdentify.Visible = SplitterIdentify.Panel1Collapsed = False
        ' Same pattern: the legend's Panel2 collapses exactly when the identify splitter's Panel1
        ' is collapsed too, so no empty area stays under the legend.
        SplitterLegende.Panel2Collapsed = SplitterIdentify.Panel1Collapsed = True

        _IdentifyLayerKey = ""
        If _IdentifyFeatureset_Point Is Nothing = False Then _IdentifyFeatureset_Point.Features.Clear()
        If _IdentifyFeatureset_PointM Is Nothing = False Then _IdentifyFeatureset_PointM.Features.Clear()
        If _IdentifyFeatureset_Line Is Nothing = False Then _IdentifyFeatureset_Line.Features.Clear()
        If _IdentifyFeatureset_Polygons Is Nothing = False Then _IdentifyFeatureset_Polygons.Features.Clear()
        Map.Refresh()

    End Sub

#End Region

End Class
