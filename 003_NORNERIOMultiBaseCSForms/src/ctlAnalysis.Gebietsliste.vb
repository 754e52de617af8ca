' Builds a per-area species list from a polygon shapefile and observation records. It checks the
' database type and the shapefile first. A first pass goes over each selected key-field value: its
' matching features are reprojected to WGS84, split into raster cells by clsPolygonRasters, and
' their distinct attribute values are gathered. A second pass runs one coordinate-box query per
' cell, optionally restricted to chunks of _GUIDs, and hands the rows to
' Analysis_Gebietsliste_Add_Dataset, which aggregates them into mDictionary_Gebietsliste. That
' dictionary becomes a DataTable shown in the grid, while _WorkState and _Progress carry
' cancellation and progress throughout.
Imports clsFunctions = NORNERIO.Standard.GIS.clsFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries


Partial Public Class ctlAnalysis
    Inherits UserControl

#Region "Members"

#End Region

#Region "Private Properties"

#End Region

#Region "Public Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns True once the grid is filled. It returns False after a cancel or a failure during
    ''' processing, and also on each early Exit Function, since a Boolean function left that way
    ''' yields its default False. Every failure path sets _WorkState to NoWork, and every path that
    ''' opened the shapefile closes and disposes it first.
    ''' </summary>
    Private Function Analysis_Gebietsliste() As Boolean

        ' One raster builder is reused for all element values. AddPolygon accumulates cells for
        ' the current value, and ClearRasters at the end of each value's iteration resets it.
        Dim mRasters As New clsPolygonRasters()
        Dim mGeometry As Geometry

        ' Holds the comma-joined GUID chunks built below. Each entry becomes the body of one
        ' "GUID_Daten IN (...)" clause.
        Dim mStringListGUIDs As New List(Of String)
        ' Shared by all cells of one element value and cleared at the start of that value's
        ' second-pass iteration. Whatever Analysis_Gebietsliste_Add_Dataset records in it is
        ' therefore scoped to a single area.
        Dim mGUIDsAdded As New List(Of String)
        Dim mStringBuilder As New StringBuilder

        Dim mQuery As String = ""
        Dim mQueryBase As String = ""                               'Basisabfrage
        Dim mQueryResult As System.Data.DataSet

        ' Only SQL Server and PostgreSQL fall through to the analysis. Any other DBMS sets an
        ' error and leaves with False.
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
            Case Else
                SetError("Diese Auswertung kann mit dieser Datenbank nicht erstellt werden.")
                _WorkState = eWorkState.NoWork
                Exit Function
        End Select

        'Check preset values: Shapefile
        If (_Gebietsliste_ShapeFilePath.Trim = "") Then
            ' A path that is empty or only whitespace counts as missing.
            SetError("Es wurde keine Shape-Datei für diese Auswertung angegeben.")
            _WorkState = eWorkState.NoWork
            Exit Function
        End If
        ' The path is trimmed the same way here as when it is opened below, so surrounding blanks
        ' never cause a mismatch.
        If Not (File.Exists(_Gebietsliste_ShapeFilePath.Trim)) Then
            SetError("Es wurde keine gültige Shape-Datei für diese Auswertung angegeben.")
            _WorkState = eWorkState.NoWork
            Exit Function
        End If

        'Shapefile öffnen:
        Dim mShapefile As Shapefile = clsFunctions.OpenShapeFile(_Gebietsliste_ShapeFilePath.Trim)
        ' OpenShapeFile can yield Nothing, and that is reported as a file that cannot be opened.
        If (IsNothing(mShapefile) = True) Then
            SetError("Die angegebene Shape-Datei kann nicht geöffnet werden.")
            _WorkState = eWorkState.NoWork
            Exit Function
        Else
            'Check: Polygon Shapefile:
            If Not (mShapefile.FeatureType = FeatureType.Polygon) Then
                ' Only polygon shapefiles can be rasterised by clsPolygonRasters.AddPolygon later,
                ' so other feature types stop here.
                SetError("Die angegebene Shape-Datei ist keine Polygon-Shape-Datei.")
                _WorkState = eWorkState.NoWork
                ' The shapefile is closed before it is disposed, and the same pairing is repeated
                ' on every exit below.
                If IsNothing(mShapefile) = False Then mShapefile.Close()
                mShapefile?.Dispose()
                Exit Function
            End If
            'Check: Shapefile mit Elementen:
            If mShapefile.NumRows() = 0 Then
                ' A shapefile without rows would give no geometry for any element value.
                SetError("Die angegebene Shape-Datei enthält keine Elemente.")
                _WorkState = eWorkState.NoWork
                If IsNothing(mShapefile) = False Then mShapefile.Close()
                mShapefile?.Dispose()
                Exit Function
            End If
            'Check: Das angegebene Attribut-Feld für die Elementauswahl ist nicht vorhanden:
            If Not (mShapefile.DataTable.Columns.Contains(_Gebietsliste_ShapeElementsFieldName.Trim)) Then
                ' The key field is looked up trimmed, matching how it is read from each feature in
                ' the first pass. The DataTable column added later uses the untrimmed name.
                SetError("Das angegebene Attribut-Feld für die Elementauswahl ist nicht vorhanden.")
                _WorkState = eWorkState.NoWork
                If IsNothing(mShapefile) = False Then mShapefile.Close()
                mShapefile?.Dispose()
                Exit Function
            End If
        End If

        'Gebietsliste Ergebnistabelle:
        Dim mDictionary_Gebietsliste As New Dictionary(Of String, udtGebietslisteData)

        'Gebietsliste Ergebnistabelle Shape Attribut-Felder:
        Dim mDictionary_Gebietsliste_Columns_Attributes As New Dictionary(Of String, Dictionary(Of String, List(Of String)))

        'Daten zur Bearbeitung:
        Dim mData As udtGebietslisteData
        ' Reused for each output row while the result dictionary is converted into the DataTable.
        Dim mRow As DataRow
        ' For one element value, maps each shape attribute field to its distinct non-empty trimmed
        ' values, kept in first-seen order.
        Dim mDictionary_Gebietsliste_Columns_Attributes_Rows As Dictionary(Of String, List(Of String))

        ' Holds one element value's copied filled extents and cut geometries, and is stored per
        ' value for the second pass.
        Dim mGeometries_WGS84_Data As udtGebietslisteGeometries

        ' The first pass uses this as the total cell count over all values to size the master bar.
        ' The second pass reuses it as the per-value count shown in the footer text.
        Dim mGeometryCount As Integer
        ' Running 1-based cell number within the current value, shown as "Element: i/n".
        Dim mGeometryCurrentIndex As Integer
        ' Display-only copy of the element value, shortened for the footer.
        Dim mFieldname As String

        'Ergebnisdaten für Gebietsliste erzeugen:
        Dim mDictionary_Gebietsliste_Geometrien As New Dictionary(Of String, udtGebietslisteGeometries)

        'Basisabfrage erzeugen:
        mStringBuilder.Clear()
        ' The base query selects observation coordinates, reproduction, date and species columns.
        ' The INNER JOIN drops observations without a matching species, and the LEFT OUTER JOIN
        ' keeps observations that have no reproduction row. The text ends in "WHERE " so that a
        ' box condition can be appended directly.
        mStringBuilder.Append("SELECT GUID_Daten AS GUID_Daten, xWGS84 AS xWGS84, yWGS84 AS yWGS84, Reproduktion AS Reproduktion, ID_Wertigkeit AS ID_Wertigkeit, ")
        mStringBuilder.Append("Jahr AS Jahr, Datum AS Datum, tblArten.ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_Wissenschaftlich AS Art_Wissenschaftlich, Autor AS Autor, BfN_Code AS BfN_Code ")
        mStringBuilder.Append("FROM tblDaten ")
        mStringBuilder.Append("INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
        mStringBuilder.Append("LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion = tblReproduktion.ID_Reproduktion ")
        mStringBuilder.Append("WHERE ")
        mQueryBase = mStringBuilder.ToString

        'GUIDs wegen der maximalen Abfragelänge in Blöcke aufteilen:
        mStringBuilder.Clear()
        ' Packs the GUIDs into chunks. A chunk is closed once its length exceeds cDBQueryLength or
        ' the last GUID is reached, so a chunk can overshoot the limit by one GUID. For example,
        ' with 40-character formatted GUIDs and a limit of 100, the third GUID brings the length
        ' to 122 and closes the chunk. An empty _GUIDs list produces no chunks at all.
        For mIndex As Integer = 0 To _GUIDs.Count - 1
            If mStringBuilder.Length > 0 Then mStringBuilder.Append(",")
            ' Each GUID is formatted for the current connection before it is joined, so the
            ' finished chunk can go straight into an IN list.
            mStringBuilder.Append(clsGlobalFunctions.FormatGUID(_GUIDs(mIndex), _App.Database.OLEDBConnection, ",", True))
            If mStringBuilder.ToString.Length > cDBQueryLength Or mIndex = _GUIDs.Count - 1 Then
                mStringListGUIDs.Add(mStringBuilder.ToString)
                mStringBuilder.Clear()
            End If
        Next

        'Progress anzeigen:
        If _ShowProgress = True Then
            ' The master bar first counts element values. After the first pass it is re-ranged to
            ' the total cell count. The sub-bar is re-ranged per cell.
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .FooterText = ""
                .IsShowFooterText = True
                .IsWithMaster = True
                .Title = _App.Version.AppTitle
                .MinValueMaster = 0
                .MaxValueMaster = _Gebietsliste_ShapeElementsFieldValues.Count
                .ValueMaster = 0
                .MinValue = 0
                .MaxValue = 100
                .Value = 0
                .IncrementMaster = 1
                .Increment = 1
                .InfoText = "Gebietsliste wird erstellt... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
        End If

        ' Reset before the first pass accumulates the cell total for all element values.
        mGeometryCount = 0

        ' First pass: every feature in the file is scanned once for each element value. Several
        ' features carrying the same value are merged into one raster set.
        For Each mElementValue As String In _Gebietsliste_ShapeElementsFieldValues

            'Bereich Werte: Dictionary einfügen:
            mDictionary_Gebietsliste_Columns_Attributes_Rows = New Dictionary(Of String, List(Of String))

            'Für jedes Feature aller Elemente innerhalb der Shape-Datei suchen, dann sammeln der Geometries und der Attribute:
            For Each mFeature As IFeature In mShapefile.Features

                'Bereich Geometrie: Punkte sammeln:
                If _WorkState = eWorkState.CancelQuestioned Then
                    ' Cancellation is cooperative. This loop only polls _WorkState for
                    ' CancelQuestioned and cleans up when it sees it.
                    If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                    _WorkState = eWorkState.NoWork
                    If IsNothing(mShapefile) = False Then mShapefile.Close()
                    mShapefile?.Dispose()
                    Return False
                End If

                ' Features are matched on the trimmed, lower-cased key-field text. For example, "
                ' Wald " in the file matches the selected value "wald".
                If mFeature.DataRow.Item(_Gebietsliste_ShapeElementsFieldName.Trim).ToString.Trim.ToLower <> mElementValue.Trim.ToLower Then Continue For

                ' Works on a factory-created geometry rather than the feature's own, so the
                ' reprojection below is applied to that geometry.
                mGeometry = _App.NetObjects.Factory.CreateGeometry(mFeature.Geometry)
                ' Only non-WGS84 files are reprojected. EPSG 4326 data is rasterised as it is.
                If _Gebietsliste_ShapeFile_EPSG <> 4326 Then
                    ' The source system is loaded from the configured EPSG code, and its PROJ4
                    ' string then serves as the source of the projection to WGS84.
                    _App.NetObjects.CoordSys.FromEPSG(_Gebietsliste_ShapeFile_EPSG)
                    If _App.NetObjects.Projection.ProjectGeometry(mGeometry, _App.NetObjects.CoordSys.PROJ4String, clsCoordinateSystems.Proj4_WGS84) = False Then
                        SetError("Die Geometriedaten konnten nicht projiziert werden.")
                        If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                        _WorkState = eWorkState.NoWork
                        If IsNothing(mShapefile) = False Then mShapefile.Close()
                        mShapefile?.Dispose()
                        Return False
                    End If
                End If

                ' Each matching feature's polygon is added to the shared raster set, tagged as
                ' 4326 because it is now in WGS84. A failure aborts the whole analysis.
                If mRasters.AddPolygon(mGeometry, 4326) = False Then
                    SetError("Die Geometriedaten konnten nicht in Raster aufgeteilt werden.")
                    If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                    _WorkState = eWorkState.NoWork
                    If IsNothing(mShapefile) = False Then mShapefile.Close()
                    mShapefile?.Dispose()
                    Return False
                End If

                'Bereich Daten: Attribute sammeln:
                For Each mAttributeField In _Gebietsliste_ShapeAttributeFields

                    ' Null values pass through NZ as "", and blank values are skipped so they
                    ' never appear in the joined attribute text.
                    If NZ(mFeature.DataRow.Item(mAttributeField), "").ToString.Trim = "" Then Continue For

                    ' The list for a field is created on its first non-empty value only. A field
                    ' with no values therefore has no key.
                    If mDictionary_Gebietsliste_Columns_Attributes_Rows.ContainsKey(mAttributeField) = False Then mDictionary_Gebietsliste_Columns_Attributes_Rows.Add(mAttributeField, New List(Of String))
                    ' Duplicate values are dropped, but this check is case-sensitive, unlike the
                    ' key match above. "Wald" and "wald" would both be kept.
                    If mDictionary_Gebietsliste_Columns_Attributes_Rows(mAttributeField).Contains(NZ(mFeature.DataRow.Item(mAttributeField), "").ToString.Trim) = False Then mDictionary_Gebietsliste_Columns_Attributes_Rows(mAttributeField).Add(NZ(mFeature.DataRow.Item(mAttributeField), "").ToString.Trim)

                Next

            Next


            ' Every element value gets an entry here, even one with no matching feature. A
            ' repeated value in _Gebietsliste_ShapeElementsFieldValues makes Dictionary.Add throw.
            mDictionary_Gebietsliste_Columns_Attributes.Add(mElementValue, mDictionary_Gebietsliste_Columns_Attributes_Rows)

            'GeometrieListe mit "WGS84EPSG"
            mGeometries_WGS84_Data = New udtGebietslisteGeometries()

            '2. Raster, Abstand verdichtet (abhängig von Konfiguration Anwendersteuerung des Projektes)
            mGeometries_WGS84_Data.Rasters_Filled = New List(Of Extent)
            ' The filled cells are copied into new Extent objects, so the stored list does not
            ' depend on mRasters, which is cleared at the end of this iteration. Each cell adds
            ' one to the master total.
            For Each mPolygon As DotSpatial.Data.Extent In mRasters.Rasters_Filled
                mGeometries_WGS84_Data.Rasters_Filled.Add(New DotSpatial.Data.Extent(mPolygon.MinX, mPolygon.MinY, mPolygon.MaxX, mPolygon.MaxY))
                mGeometryCount += 1
            Next


            '3. Raster, um Outer-Geometries reduziert (sofern Outer-Geometries vorhanden sind)
            mGeometries_WGS84_Data.Rasters_Cutted = New List(Of Geometry)
            For Each mRasterGeometry As Geometry In mRasters.Rasters_Cutted
                ' Cut cells are copied through the factory for the same reason, and each also
                ' counts toward the master total.
                mGeometries_WGS84_Data.Rasters_Cutted.Add(_App.NetObjects.Factory.CreateGeometry(mRasterGeometry))
                mGeometryCount += 1
            Next

            'Temporary Geometry store:
            mDictionary_Gebietsliste_Geometrien.Add(mElementValue, mGeometries_WGS84_Data)

            'Rasterclear
            mRasters.ClearRasters()


        Next

        'Geometry vorhanden?:
        If mDictionary_Gebietsliste_Geometrien.Count = 0 Then
            ' Each first-pass iteration either adds an entry or returns early. An empty dictionary
            ' therefore only occurs when no element values were selected.
            SetError("Es konnten keine Geometriedaten ermittelt werden.")
            If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
            _WorkState = eWorkState.NoWork
            If IsNothing(mShapefile) = False Then mShapefile.Close()
            mShapefile?.Dispose()
            Return False
        Else
            If Not (_Progress Is Nothing) Then
                With _Progress
                    .MinValueMaster = 0
                    ' The master bar now spans every cell of every value. The second pass steps it
                    ' exactly once per cell, including skipped ones.
                    .MaxValueMaster = mGeometryCount
                    .ValueMaster = 0
                End With
            End If
        End If

        'Preload data for every keyvalue of geometry:
        mGeometryCurrentIndex = 0

        ' Second pass: for each element value, its stored cells are queried one by one. Any
        ' failing query result is not checked here beyond its first table.
        For Each mElementValue As String In _Gebietsliste_ShapeElementsFieldValues
            'Daten zur Bearbeitung:
            mGUIDsAdded.Clear()
            mFieldname = mElementValue
            ' Names longer than 28 characters are cut for the footer. A 35-character value shows
            ' its first 28 characters followed by "...".
            If (mFieldname.Length > 28) Then mFieldname = mFieldname.Substring(0, 28) & "..."

            'Sammeln für jedes RasterPolygon:
            If mDictionary_Gebietsliste_Geometrien.ContainsKey(mElementValue) = False Then Continue For
            ' The ContainsKey check guards this lookup. After the first pass every selected value
            ' is present.
            mGeometries_WGS84_Data = mDictionary_Gebietsliste_Geometrien(mElementValue)

            If Not (_Progress Is Nothing) Then
                With _Progress
                    .FooterText = "Verarbeite: " & mFieldname
                    .Value = 0
                End With
            End If
            ' Per-value cell total used only for the footer. The master bar keeps the grand total
            ' set earlier.
            mGeometryCount = mGeometries_WGS84_Data.Rasters_Filled.Count + mGeometries_WGS84_Data.Rasters_Cutted.Count
            mGeometryCurrentIndex = 0

            'First: Loop in Rasters_Filled = Geometries that run loose in space:
            For Each mRaster As Extent In mGeometries_WGS84_Data.Rasters_Filled

                'Baue Abfrage auf:
                If IsNothing(_Progress) = False Then
                    ' The cell number advances only when a progress window exists, because it is
                    ' used solely in its footer.
                    mGeometryCurrentIndex += 1
                    _Progress.FooterText = "Verarbeite: " & mFieldname & " (Element: " & mGeometryCurrentIndex & "/" & mGeometryCount & ")"
                    _Progress.MinValue = 0
                    _Progress.MaxValue = 100
                    _Progress.Value = 0
                End If

                ' A zero-size extent cannot enclose a range worth querying, so it is skipped but
                ' still advances the master bar.
                If mRaster.MinX = mRaster.MaxX And mRaster.MinY = mRaster.MaxY Then
                    If IsNothing(_Progress) = False Then _Progress.PerformStepMaster()
                    Continue For
                End If

                'Das RasterObjekt in Abfragesyntax einfügen:
                mStringBuilder.Clear()
                ' Builds an inclusive coordinate box. An observation lying exactly on a border
                ' shared by two cells satisfies both cells' conditions.
                mStringBuilder.Append("(")
                ' Default ToString uses the current culture, so a German value such as 8,25 is
                ' rewritten to 8.25 to form a valid SQL numeric literal.
                mStringBuilder.Append("xWGS84 >= " & mRaster.MinX.ToString.Replace(",", ".") & " AND xWGS84 <= " & mRaster.MaxX.ToString.Replace(",", ".") & " AND ")
                mStringBuilder.Append("yWGS84 >= " & mRaster.MinY.ToString.Replace(",", ".") & " AND yWGS84 <= " & mRaster.MaxY.ToString.Replace(",", "."))
                mStringBuilder.Append(")")

                ' With a GUID selection, each chunk runs as its own query with the same box. The
                ' sub-bar then counts chunks and is stepped here once per chunk. Without a
                ' selection, a single unrestricted box query is run instead.
                If _GUIDs.Count > 0 Then
                    '... loop over String-array and execute every query for checking found values:
                    If (Not (_Progress Is Nothing)) Then _Progress.MaxValue = mStringListGUIDs.Count
                    For Each mStringGUIDs In mStringListGUIDs

                        'Vollständige Abfrage zusammenstellen:
                        mQuery = mQueryBase & mStringBuilder.ToString & " AND GUID_Daten IN (" & mStringGUIDs & ")"

                        'Abfragen ausführen wenn Datensätze vorhanden:
                        mQueryResult = _App.Database.GetDataset(mQuery)
                        ' A chunk with no rows still steps the sub-bar and checks for cancellation
                        ' before moving on to the next chunk.
                        If mQueryResult.Tables(0).Rows.Count = 0 Then
                            'Steuerung Progress:
                            If IsNothing(_Progress) = False Then _Progress.PerformStep()
                            ' Cancellation is checked after every chunk, so a long chunk list can
                            ' be stopped between queries.
                            If (_WorkState = eWorkState.CancelQuestioned) Then
                                If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                                _WorkState = eWorkState.NoWork
                                If IsNothing(mShapefile) = False Then mShapefile.Close()
                                mShapefile?.Dispose()
                                Return False
                            End If
                            'NextLoop?:
                            Continue For
                        End If

                        'Dataset durchlaufen und hinzufügen:
                        Analysis_Gebietsliste_Add_Dataset(mQueryResult, Nothing, mElementValue, mGUIDsAdded, mDictionary_Gebietsliste, False)

                        'Steuerung Progress:
                        If IsNothing(_Progress) = False Then _Progress.PerformStep()
                        If (_WorkState = eWorkState.CancelQuestioned) Then
                            If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                            _WorkState = eWorkState.NoWork
                            If IsNothing(mShapefile) = False Then mShapefile.Close()
                            mShapefile?.Dispose()
                            Return False
                        End If

                    Next

                Else

                    'Vollständige Abfrage zusammenstellen:
                    mQuery = mQueryBase & mStringBuilder.ToString

                    'Abfragen ausführen wenn Datensätze vorhanden:
                    mQueryResult = _App.Database.GetDataset(mQuery)
                    ' An empty box result still checks for cancellation and advances the master
                    ' bar before skipping to the next cell.
                    If (mQueryResult.Tables(0).Rows.Count = 0) Then
                        If (_WorkState = eWorkState.CancelQuestioned) Then
                            If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                            _WorkState = eWorkState.NoWork
                            If IsNothing(mShapefile) = False Then mShapefile.Close()
                            mShapefile?.Dispose()
                            Return False
                        End If
                        If IsNothing(_Progress) = False Then _Progress.PerformStepMaster()
                        Continue For
                    End If
                    ' In the unrestricted branch the sub-bar is sized to the returned row count.
                    ' Here the aggregation call receives True, whereas the chunk branch above
                    ' passes False and steps the bar itself.
                    If Not (_Progress Is Nothing) Then _Progress.MaxValue = mQueryResult.Tables(0).Rows.Count

                    'Dataset durchlaufen und hinzufügen:
                    Analysis_Gebietsliste_Add_Dataset(mQueryResult, Nothing, mElementValue, mGUIDsAdded, mDictionary_Gebietsliste, True)

                    'Steuerung Progress:
                    If (_WorkState = eWorkState.CancelQuestioned) Then
                        ' Checked after aggregation, because the aggregation call is where most of
                        ' the time for a large result is spent.
                        If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                        _WorkState = eWorkState.NoWork
                        If IsNothing(mShapefile) = False Then mShapefile.Close()
                        mShapefile?.Dispose()
                        Return False
                    End If

                End If

                'Steuerung Progress:
                If IsNothing(_Progress) = False Then _Progress.PerformStepMaster()

            Next


            'Second: Loop in Rasters_Cutted = Geometries that where cutted with outer Geometries - some data may by removed with this step:
            For Each mRaster As Geometry In mGeometries_WGS84_Data.Rasters_Cutted

                'Baue Abfrage auf:
                If IsNothing(_Progress) = False Then
                    ' Cut cells continue the same 1-based numbering after the filled cells, so the
                    ' footer reaches n over both loops.
                    mGeometryCurrentIndex += 1
                    _Progress.FooterText = "Verarbeite: " & mFieldname & " (Element: " & mGeometryCurrentIndex & "/" & mGeometryCount & ")"
                    _Progress.MinValue = 0
                    _Progress.MaxValue = 100
                    _Progress.Value = 0
                End If

                ' A cut geometry whose envelope has no extent is skipped, and the master bar still
                ' advances.
                If mRaster.EnvelopeInternal.MinX = mRaster.EnvelopeInternal.MaxX And mRaster.EnvelopeInternal.MinY = mRaster.EnvelopeInternal.MaxY Then
                    If IsNothing(_Progress) = False Then _Progress.PerformStepMaster()
                    Continue For
                End If

                'Das RasterObjekt in Abfragesyntax einfügen:
                mStringBuilder.Clear()
                mStringBuilder.Append("(")
                ' The query uses the envelope of the cut geometry, so it can return points that
                ' lie inside the box but outside the geometry itself.
                mStringBuilder.Append("xWGS84 >= " & mRaster.EnvelopeInternal.MinX.ToString.Replace(",", ".") & " AND xWGS84 <= " & mRaster.EnvelopeInternal.MaxX.ToString.Replace(",", ".") & " AND ")
                mStringBuilder.Append("yWGS84 >= " & mRaster.EnvelopeInternal.MinY.ToString.Replace(",", ".") & " AND yWGS84 <= " & mRaster.EnvelopeInternal.MaxY.ToString.Replace(",", "."))
                mStringBuilder.Append(")")

                ' Unlike the filled-cell loop, which passes Nothing, the cut geometry itself is
                ' handed to Analysis_Gebietsliste_Add_Dataset together with the box rows.
                If _GUIDs.Count > 0 Then
                    '... loop over String-array and execute every query for checking found values:
                    If (Not (_Progress Is Nothing)) Then _Progress.MaxValue = mStringListGUIDs.Count
                    ' Same chunked querying as for filled cells: one query per GUID chunk, with
                    ' the sub-bar stepped per chunk.
                    For Each mStringGUIDs In mStringListGUIDs

                        'Vollständige Abfrage zusammenstellen:
                        mQuery = mQueryBase & mStringBuilder.ToString & " AND GUID_Daten IN (" & mStringGUIDs & ")"

                        'Abfragen ausführen wenn Datensätze vorhanden:
                        mQueryResult = _App.Database.GetDataset(mQuery)
                        ' No rows for this chunk: step the sub-bar, check for cancellation, then
                        ' go on to the next chunk.
                        If mQueryResult.Tables(0).Rows.Count = 0 Then
                            'Steuerung Progress:
                            If IsNothing(_Progress) = False Then _Progress.PerformStep()
                            ' Same cooperative cancel check as in the filled-cell loop.
                            If (_WorkState = eWorkState.CancelQuestioned) Then
                                If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                                _WorkState = eWorkState.NoWork
                                If IsNothing(mShapefile) = False Then mShapefile.Close()
                                mShapefile?.Dispose()
                                Return False
                            End If
                            'NextLoop?:
                            Continue For
                        End If

                        'Dataset durchlaufen und hinzufügen:
                        Analysis_Gebietsliste_Add_Dataset(mQueryResult, mRaster, mElementValue, mGUIDsAdded, mDictionary_Gebietsliste, False)

                        'Steuerung Progress:
                        If IsNothing(_Progress) = False Then _Progress.PerformStep()
                        If (_WorkState = eWorkState.CancelQuestioned) Then
                            If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                            _WorkState = eWorkState.NoWork
                            If IsNothing(mShapefile) = False Then mShapefile.Close()
                            mShapefile?.Dispose()
                            Return False
                        End If

                    Next

                Else

                    'Vollständige Abfrage zusammenstellen:
                    mQuery = mQueryBase & mStringBuilder.ToString

                    'Abfragen ausführen wenn Datensätze vorhanden:
                    mQueryResult = _App.Database.GetDataset(mQuery)
                    ' An empty box result for a cut cell checks for cancellation and advances the
                    ' master bar.
                    If (mQueryResult.Tables(0).Rows.Count = 0) Then
                        If (_WorkState = eWorkState.CancelQuestioned) Then
                            If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                            _WorkState = eWorkState.NoWork
                            If IsNothing(mShapefile) = False Then mShapefile.Close()
                            mShapefile?.Dispose()
                            Return False
                        End If
                        If IsNothing(_Progress) = False Then _Progress.PerformStepMaster()
                        Continue For
                    End If
                    ' The sub-bar is sized to the row count, matching the True flag passed to the
                    ' aggregation call below.
                    If Not (_Progress Is Nothing) Then _Progress.MaxValue = mQueryResult.Tables(0).Rows.Count

                    'Dataset durchlaufen und hinzufügen:
                    Analysis_Gebietsliste_Add_Dataset(mQueryResult, mRaster, mElementValue, mGUIDsAdded, mDictionary_Gebietsliste, True)

                    'Steuerung Progress:
                    If (_WorkState = eWorkState.CancelQuestioned) Then
                        ' Cancellation after aggregating a cut cell discards all results gathered
                        ' so far.
                        If IsNothing(_Progress) = False Then _Progress.CloseProgress() : _Progress = Nothing
                        _WorkState = eWorkState.NoWork
                        If IsNothing(mShapefile) = False Then mShapefile.Close()
                        mShapefile?.Dispose()
                        Return False
                    End If

                End If

                'Steuerung Progress:
                If IsNothing(_Progress) = False Then _Progress.PerformStepMaster()

            Next

        Next

        'Ergebnisdatentabelle erzeugen:
        Dim mDataTable As New DataTable

        'First fill defined Artenliste-Columns:
        mDataTable.Columns.Add(New DataColumn("ID_Art", Type.GetType("System.Int32")))
        ' Fixed species columns come first, in the order the grid will show them.
        mDataTable.Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
        mDataTable.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
        mDataTable.Columns.Add(New DataColumn("Autor", Type.GetType("System.String")))
        mDataTable.Columns.Add(New DataColumn("BfN_Code", Type.GetType("System.String")))
        ' The shape key column takes the configured field name untrimmed. If that name equals a
        ' fixed column or a selected attribute field, the Columns.Add calls here or below throw
        ' DuplicateNameException.
        mDataTable.Columns.Add(New DataColumn(_Gebietsliste_ShapeElementsFieldName, Type.GetType("System.String")))

        'Second: Add defined Shape-Attribute-Fields to table:
        For Each mShapeField In _Gebietsliste_ShapeAttributeFields
            ' Each selected shape attribute field becomes a text column holding that area's joined
            ' distinct values.
            mDataTable.Columns.Add(New DataColumn(mShapeField, Type.GetType("System.String")))
        Next

        'Third: Add defined dynamic columns to table:
        mDataTable.Columns.Add(New DataColumn("Anzahl_Beobachtungen", Type.GetType("System.Int32")))
        ' The last-find date is stored as text, formatted below as dd.MM.yyyy.
        mDataTable.Columns.Add(New DataColumn("Letzter_Fund_Datum", Type.GetType("System.String")))
        mDataTable.Columns.Add(New DataColumn("Letzter_Fund_Jahr", Type.GetType("System.Int32")))
        ' Detection years are stored as a single comma-separated string rather than as separate
        ' values.
        mDataTable.Columns.Add(New DataColumn("Nachweisjahre", Type.GetType("System.String")))
        mDataTable.Columns.Add(New DataColumn("Max_Reproduktion", Type.GetType("System.String")))

        'Ergebnisdaten abfragen:
        For Each mKey As String In mDictionary_Gebietsliste.Keys

            'Data load:
            mData = mDictionary_Gebietsliste(mKey)

            'Neue Zeile erzeugen, Columns laden und hinzufügen:
            mRow = mDataTable.NewRow

            'First fill defined Artenliste-Columns:
            With mRow
                ' Each aggregated entry, as keyed by Analysis_Gebietsliste_Add_Dataset, becomes
                ' exactly one output row.
                .Item("ID_Art") = mData.ID_Art
                .Item("Art_Deutsch") = mData.Art_Deutsch
                .Item("Art_Wissenschaftlich") = mData.Art_Wissenschaftlich
                .Item("Autor") = mData.Autor
                .Item("BfN_Code") = mData.BfN_Code
                .Item(_Gebietsliste_ShapeElementsFieldName) = mData.ShapeFieldValue
                .Item("Anzahl_Beobachtungen") = mData.Anzahl
                ' Without a date the cell stays DBNull. The same applies to the year when it is 0
                ' or negative.
                If (mData.Letzter_Fund.HasValue) Then .Item("Letzter_Fund_Datum") = mData.Letzter_Fund.Value.ToString("dd.MM.yyyy")
                If (mData.Letzter_Fund_Jahr > 0) Then .Item("Letzter_Fund_Jahr") = mData.Letzter_Fund_Jahr
                .Item("Max_Reproduktion") = mData.Max_Reproduktion

                mStringBuilder.Clear()
                ' Years are joined with ", " in the order the dictionary enumerates its keys. No
                ' sorting is done here.
                For Each mYear In mData.Nachweisjahre.Keys
                    If mStringBuilder.Length > 0 Then mStringBuilder.Append(", ")
                    mStringBuilder.Append(mYear)
                Next
                .Item("Nachweisjahre") = mStringBuilder.ToString

                'Second: Add defined Shape-Attribute-Fields to table:
                If _Gebietsliste_ShapeAttributeFields.Count > 0 And mDictionary_Gebietsliste_Columns_Attributes.ContainsKey(mData.ShapeFieldValue) Then
                    ' The attributes are looked up by the entry's shape value, which must match
                    ' the element value used as the key in the first pass.
                    mDictionary_Gebietsliste_Columns_Attributes_Rows = mDictionary_Gebietsliste_Columns_Attributes(mData.ShapeFieldValue)

                    'Generate output fields for every shape-attribute-field:
                    For Each mAttributeField In _Gebietsliste_ShapeAttributeFields

                        'Concat defined keys for every attributefield:
                        mStringBuilder.Clear()
                        ' A field for which no non-empty value was found yields an empty string
                        ' rather than DBNull.
                        If (mDictionary_Gebietsliste_Columns_Attributes_Rows.ContainsKey(mAttributeField) = True) Then
                            For Each mValue In mDictionary_Gebietsliste_Columns_Attributes_Rows(mAttributeField)
                                If mStringBuilder.Length > 0 Then mStringBuilder.Append(", ")
                                mStringBuilder.Append(mValue)
                            Next
                        End If

                        ' Joined values, for example "Wald, Wiese" for two distinct entries.
                        .Item(mAttributeField) = mStringBuilder.ToString

                    Next

                End If

            End With

            'Zeile und Werte hinzufügen und nächste Art abfragen:
            mDataTable.Rows.Add(mRow)

        Next

        ' The progress window and shapefile are released before the grid is filled, so the success
        ' path cleans up just as the failure paths do.
        If Not (_Progress Is Nothing) Then _Progress.CloseProgress() : _Progress = Nothing
        If IsNothing(mShapefile) = False Then mShapefile.Close()
        mShapefile?.Dispose()

        ' Binds the finished table to the grid. The column headers, visibility and sort order are
        ' adjusted afterwards.
        FillGrid(mDataTable, False, False, Nothing)

        'Columns einschalten:
        If GridGroupingControl.TableDescriptor.Columns.Contains("Art_Deutsch") Then GridGroupingControl.TableDescriptor.Columns("Art_Deutsch").HeaderText = "Art deutsch"
        ' Only display headers change. The column names remain the DataTable names.
        If GridGroupingControl.TableDescriptor.Columns.Contains("Art_Wissenschaftlich") Then GridGroupingControl.TableDescriptor.Columns("Art_Wissenschaftlich").HeaderText = "Art wissenschaftlich"
        If GridGroupingControl.TableDescriptor.Columns.Contains("Letzter_Fund_Datum") Then GridGroupingControl.TableDescriptor.Columns("Letzter_Fund_Datum").HeaderText = "Letzter Fund"
        If GridGroupingControl.TableDescriptor.Columns.Contains("Letzter_Fund_Jahr") Then GridGroupingControl.TableDescriptor.Columns("Letzter_Fund_Jahr").HeaderText = "Letzter Fund Jahr"

        'für_alle_Spalten:
        For Each mDataColumn As DataColumn In mDataTable.Columns
            ' Visible columns are added in DataTable order: species columns, key field,
            ' attributes, then the computed counts.
            If GridGroupingControl.TableDescriptor.Columns.Contains(mDataColumn.ColumnName) Then GridGroupingControl.TableDescriptor.VisibleColumns.Add(mDataColumn.ColumnName)
        Next

        ' Any earlier sort is cleared, and the list is sorted by German species name.
        GridGroupingControl.TableDescriptor.SortedColumns.Clear()
        GridGroupingControl.TableDescriptor.SortedColumns.Add("Art_Deutsch", ListSortDirection.Ascending)

        ' Closes the grid's update batch and forces a repaint.
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()

        ' The first row is selected only when there is one, since an empty result has no row 0.
        If GridGroupingControl.TableModel.RowCount > 0 Then GridGroupingControl.SelectRow(0)

        GridGroupingControl.Refresh()

        ' Reached only after the table is displayed and all resources are released.
        Return True

    End Function

#End Region

End Class
