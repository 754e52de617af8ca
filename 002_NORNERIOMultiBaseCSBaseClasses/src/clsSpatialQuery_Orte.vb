' Collects search geometries in WGS84 (EPSG 4326) and uses them to find stored locations in
' tblGeometrie: either the single nearest one, or every one that matches a chosen spatial rule.
' Geometries enter through AddGeometry, directly or from shapefile features via AddShapeFile,
' which optionally buffers, reprojects and repairs each one before it goes into the shared list.
' Filter_All runs one bounding-box SQL query per list entry and tests each returned row exactly in
' memory. It gathers matching GUIDs in GUIDs_Orte_Result and can also write them to the configured
' filter table. Filter_Closest works on one caller-supplied geometry and reads neither the list
' nor the results. WhereClause is added to every query, and Application must be set, as the
' constructor does, before anything else is called.
Option Explicit On

Imports System.Collections.Generic
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsFunctions
Imports NORNERIO.Standard.Components.Forms
Imports DotSpatial.Data
Imports System.IO
Imports System.Text
Imports System.Globalization
Imports NetTopologySuite.Geometries

Public Class clsSpatialQuery_Orte

    ''' <summary>
    ''' Selects how Filter_All judges non-point rows: any contact, a minimum share of the search
    ''' geometry lying inside the stored object, or the search geometry fully enclosing the stored
    ''' object. Point rows ignore this setting.
    ''' </summary>
    Public Enum eSearchMode
        Intersects = 1
        ContainsMoreThan50Percent = 2
        ContainsMoreThan75Percent = 3
        ContainsMoreThan90Percent = 4
        ContainsComplete = 5
    End Enum

    ''' <summary>
    ''' Search geometries, all already projected to EPSG 4326 by AddGeometry. Filter_All and
    ''' Geometries_Extent read them, and AddGeometry, RemoveGeometry and ClearGeometrys change them.
    ''' </summary>
    Private _Geometrys As List(Of Geometry) = New System.Collections.Generic.List(Of Geometry)
    Public ReadOnly Property Geometries() As List(Of Geometry)
        Get
            Return _Geometrys
        End Get
    End Property

    ''' <summary>
    ''' Matched location GUIDs from the last Filter_All run. The collection is created on first use
    ''' and then cleared at the start of each run rather than replaced, so a caller holding the
    ''' collection sees the new contents.
    ''' </summary>
    Private _GUIDs_Orte_Result As clsGUIDCollection = Nothing

    Private _WhereClause As String = ""
    Private _SearchMode As eSearchMode = eSearchMode.Intersects
    ''' <summary>
    ''' Progress window shared by the steps of one Filter_All run; it is only created when
    ''' IsShowProgress is True.
    ''' </summary>
    Private _Progress As frmProgress

    Public Property AllData As Boolean = False
    Public Property SearchModeFilterAll() As eSearchMode
        Get
            Return _SearchMode
        End Get
        Set(value As eSearchMode)
            _SearchMode = value
        End Set
    End Property
    Public Property WhereClause() As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' Stored trimmed. The clause is appended unchanged, in parentheses, to every
            ' bounding-box query, so it must be valid SQL against tblGeometrie.
            _WhereClause = value.Trim
        End Set
    End Property

    Public ReadOnly Property GUIDs_Orte_Result() As clsGUIDCollection
        Get
            ' Created lazily with the current Application, so reading this before any Filter_All
            ' run gives an empty collection instead of Nothing.
            If _GUIDs_Orte_Result Is Nothing Then _GUIDs_Orte_Result = New clsGUIDCollection(Application)
            Return _GUIDs_Orte_Result
        End Get
    End Property

    ''' <summary>
    ''' When True, Filter_All also writes each matching GUID to the filter table: row by row for
    ''' Access and MySQL, and in batches for other database systems.
    ''' </summary>
    Public Property InsertToFilterTable As Boolean = False
    Public Property Application() As clsApplication

    Public ReadOnly Property Count_Geometrys()
        Get
            Return _Geometrys.Count
        End Get
    End Property

    Public ReadOnly Property Geometry(Index As Integer) As Geometry
        Get
            ' Out-of-range indexes return Nothing instead of throwing.
            If Index < 0 Then Return Nothing
            If Index >= Count_Geometrys Then Return Nothing

            Return _Geometrys.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Computes the joint envelope of all search geometries, each optionally buffered, using -9999
    ''' as the not-yet-set marker for every bound. Example: envelopes (1,2)-(3,4) and (0,5)-(6,7)
    ''' give (0,2)-(6,7). With an empty list the result is (-9999,-9999,-9999,-9999).
    ''' </summary>
    Public ReadOnly Property Geometries_Extent(Optional ByVal Buffer As Double = 0.0) As Extent
        Get
            Dim poGeometry As Geometry = Nothing

            Dim dblMinX As Double = -9999
            Dim dblMinY As Double = -9999
            Dim dblMaxX As Double = -9999
            Dim dblMaxY As Double = -9999

            For i As Integer = 0 To Count_Geometrys - 1

                poGeometry = Application.NetObjects.Factory.CreateGeometry(_Geometrys.Item(i))
                If poGeometry Is Nothing Then Continue For
                ' Buffering works on a factory copy, so the stored geometry keeps its shape. If
                ' the buffer call reports failure, a fresh unbuffered copy is used. EPSG 4326 is
                ' passed because the list is already in that system.
                If Buffer > 0.0 Then
                    If Not Application.NetObjects.GISFunctions.BufferGeometry(poGeometry, 4326, Buffer) Then
                        poGeometry = Application.NetObjects.Factory.CreateGeometry(_Geometrys.Item(i))
                    End If
                End If

                ' The -9999 check makes the first geometry set each bound unconditionally; later
                ' geometries can only widen it.
                If poGeometry.EnvelopeInternal.MinX < dblMinX OrElse dblMinX = -9999 Then dblMinX = poGeometry.EnvelopeInternal.MinX
                If poGeometry.EnvelopeInternal.MinY < dblMinY OrElse dblMinY = -9999 Then dblMinY = poGeometry.EnvelopeInternal.MinY
                If poGeometry.EnvelopeInternal.MaxX > dblMaxX OrElse dblMaxX = -9999 Then dblMaxX = poGeometry.EnvelopeInternal.MaxX
                If poGeometry.EnvelopeInternal.MaxY > dblMaxY OrElse dblMaxY = -9999 Then dblMaxY = poGeometry.EnvelopeInternal.MaxY

            Next

            Return New Extent(dblMinX, dblMinY, dblMaxX, dblMaxY)

        End Get
    End Property

    Public Property IsShowProgress As Boolean = True
    ''' <summary>
    ''' Adds every feature of a shapefile through AddGeometry, using the given source EPSG and
    ''' buffer, optionally only features whose ShapeField equals ShapeValue. Returns False when the
    ''' file is missing or cannot be opened; otherwise True only if every feature was added.
    ''' </summary>
    Public Function AddShapeFile(ByVal ShapeFilePath As String, ByVal EPSG As Integer, Optional ByVal Buffer As Double = 0.0, Optional ByVal ShapeField As String = "", Optional ByVal ShapeValue As String = "") As Boolean

        If Not File.Exists(ShapeFilePath) Then Return False

        Dim poShapeFile As Shapefile = OpenShapeFile(ShapeFilePath)
        If poShapeFile Is Nothing Then Return False

        Dim FeatureSet As FeatureSet = poShapeFile

        ' The attribute filter applies only when a field name is given and the table has that
        ' column; otherwise all features are used. Single quotes in the value are doubled so the
        ' expression stays well formed, e.g. a'b becomes a''b.
        If ShapeField.Trim <> "" And poShapeFile.DataTable.Columns.Contains(ShapeField) Then
            FeatureSet = GetQueryFeatureSet(FeatureSet, ShapeField & "='" & Replace(ShapeValue, "'", "''") & "'")
        End If

        Dim addGeomTest As Boolean = True

        For Each feature As Feature In FeatureSet.Features
            ' VB And does not short-circuit, so after a failure the remaining features are still
            ' added; the flag only records that at least one failed.
            addGeomTest = addGeomTest And AddGeometry(feature.Geometry, EPSG, Buffer)
        Next

        Return addGeomTest

    End Function

    '#####################################################################################################################################
    '### Geometry hinzufügen
    '#####################################################################################################################################

    Public Function AddGeometry(ByVal Geometry As Geometry, ByVal EPSG As Integer, Optional ByVal Buffer As Double = 0.0) As Boolean

        ' A missing geometry is skipped and reported as success, which keeps AddShapeFile's
        ' overall result True for features without geometry.
        If Geometry Is Nothing Then Return True

        Dim dgeom As Geometry = Application.NetObjects.GISFunctions.CopyGeometrie(Geometry)

        ' The buffer is applied with the source EPSG before reprojection to 4326. A failed buffer
        ' or projection rejects the geometry and leaves the list unchanged.
        If Buffer > 0.0 Then
            If Not Application.NetObjects.GISFunctions.BufferGeometry(dgeom, EPSG, Buffer) Then Return False
        End If
        If EPSG <> 4326 Then
            If Not Application.NetObjects.Projection.ProjectGeometry(dgeom, EPSG, 4326) Then Return False
        End If

        ' Invalid polygons are repaired with a zero-width buffer, the usual NetTopologySuite way
        ' to rebuild self-intersecting rings; any other invalid type is rejected.
        If Not dgeom.IsValid Then
            Select Case dgeom.OgcGeometryType
                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                    dgeom = dgeom.Buffer(0.0)
                Case Else
                    Return False
            End Select
        End If

        ' The duplicate check uses the list's equality comparison, so an equal geometry added
        ' twice is stored once.
        If Not _Geometrys.Contains(dgeom) Then _Geometrys.Add(dgeom)

        Return True

    End Function

    ''' <summary>
    ''' Removes the list entry equal to the given geometry after the same reprojection AddGeometry
    ''' applies. No buffer is applied here, so only entries added without a buffer can match.
    ''' Returns True even when nothing matched, and False only when projection fails.
    ''' </summary>
    Public Function RemoveGeometry(ByVal Geometry As Geometry, ByVal EPSG As Integer) As Boolean

        If Geometry Is Nothing Then Return True

        Dim googleGeometry As Geometry = Application.NetObjects.GISFunctions.CopyGeometrie(Geometry)

        If EPSG <> 4326 Then
            If Not Application.NetObjects.Projection.ProjectGeometry(googleGeometry, EPSG, 4326) Then Return False
        End If

        If _Geometrys.Contains(googleGeometry) Then _Geometrys.Remove(googleGeometry)

        Return True

    End Function

    Public Sub ClearGeometrys()
        _Geometrys.Clear()
    End Sub

    Public Sub ClearFilterTable()

        ' Does nothing when no filter table name is configured; otherwise deletes the table's rows
        ' with an empty criterion.
        If Application.Database.FilterTableOrte.Trim = "" Then Exit Sub

        Application.NetObjects.Access.DeleteRows(Application.Database.OLEDBConnection,
                                                 Application.Database.FilterTableOrte,
                                                 "",
                                                 1000, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction,
                                                 Nothing,
                                                 False,
                                                 True,
                                                 True)

    End Sub

    '#####################################################################################################################################
    '### Filter_Closest
    '#####################################################################################################################################

    Public Function Filter_Closest(ByVal Geometry As Geometry, ByVal EPSG As Integer, Optional Buffer As Integer = 0) As String

        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
        '- Declarations
        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
        Dim strSQL As New StringBuilder
        ' Returns the GUID of the stored location nearest to Geometry among rows whose bounding
        ' boxes meet the search envelope. Geometry is first buffered in its source EPSG and then
        ' projected to 4326. An empty string means buffering or projection failed, or no row
        ' qualified.
        Dim poGeometry_TableObject As Geometry = Nothing
        Dim gericht As Geometry = Nothing
        Dim minX As String
        Dim minY As String
        Dim maxX As String
        Dim maxY As String
        Dim dataSet As DataSet
        Dim xGeo As Double
        Dim yGeo As Double
        Dim geomType As Integer
        Dim GUID_Ort As String
        Dim distance As Double

        Dim guidOrtClosest As String = ""
        ' -1 marks that nothing has been measured yet; because distances are never negative, the
        ' first row with a geometry always sets it.
        Dim shortestDistance As Double = -1.0

        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
        '- Suchbereich berechnen (mit Puffer erweitern)
        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
        If Buffer > 0 Then
            ' Copy() keeps the caller's geometry unchanged when the copy is buffered and
            ' reprojected.
            gericht = Geometry.Copy()
            If Not Application.NetObjects.GISFunctions.BufferGeometry(gericht, EPSG, Buffer) Then Return ""
        Else
            gericht = Geometry.Copy()
        End If

        ' Stored geometries are handled in EPSG 4326 throughout this class, so the search geometry
        ' is projected to it before its envelope feeds the query.
        If EPSG <> 4326 Then
            If Not Application.NetObjects.Projection.ProjectGeometry(gericht, EPSG, 4326) Then Return ""
        End If
        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
        '- Bounding Box abfragen
        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
        minX = gericht.EnvelopeInternal.MinX.ToString(CultureInfo.InvariantCulture)
        ' The invariant culture gives a dot as decimal separator, which the SQL number literals
        ' need; a comma from a German culture would break the statement.
        minY = gericht.EnvelopeInternal.MinY.ToString(CultureInfo.InvariantCulture)
        maxX = gericht.EnvelopeInternal.MaxX.ToString(CultureInfo.InvariantCulture)
        maxY = gericht.EnvelopeInternal.MaxY.ToString(CultureInfo.InvariantCulture)

        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
        '- SQL
        '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––

        strSQL.Append("SELECT GUID_Ort AS GUID_Ort,WKB AS WKB,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Geometrietyp AS Geometrietyp FROM tblGeometrie WHERE Flag_Deleted=0 AND ")
        ' Candidate filter on stored bounding boxes, limited to rows with Flag_Deleted=0. The
        ' first four groups accept a box with a corner inside the search envelope. The next four
        ' accept a box whose edge lies within the envelope's range on one axis while spanning it
        ' on the other. The last accepts a box that encloses the envelope completely.
        strSQL.Append("(")
        strSQL.Append("(xMinBBox >= " & minX & " AND xMinBBox <= " & maxX & " AND yMinBBox >= " & minY & " AND yMinBBox <= " & maxY & ") OR ")
        strSQL.Append("(xMinBBox >= " & minX & " AND xMinBBox <= " & maxX & " AND yMaxBBox >= " & minY & " AND yMaxBBox <= " & maxY & ") OR ")
        strSQL.Append("(xMaxBBox >= " & minX & " AND xMaxBBox <= " & maxX & " AND yMaxBBox >= " & minY & " AND yMaxBBox <= " & maxY & ") OR ")
        strSQL.Append("(xMaxBBox >= " & minX & " AND xMaxBBox <= " & maxX & " AND yMinBBox >= " & minY & " AND yMinBBox <= " & maxY & ") OR ")

        strSQL.Append("(xMinBBox >= " & minX & " AND xMinBBox <= " & maxX & " AND yMinBBox <= " & minY & " AND yMaxBBox >= " & maxY & ") OR ")
        strSQL.Append("(xMaxBBox >= " & minX & " AND xMaxBBox <= " & maxX & " AND yMinBBox <= " & minY & " AND yMaxBBox >= " & maxY & ") OR ")
        strSQL.Append("(yMaxBBox >= " & minY & " AND yMaxBBox <= " & maxY & " AND xMinBBox <= " & minX & " AND xMaxBBox >= " & maxX & ") OR ")
        strSQL.Append("(yMinBBox >= " & minY & " AND yMinBBox <= " & maxY & " AND xMinBBox <= " & minX & " AND xMaxBBox >= " & maxX & ") OR ")
        strSQL.Append("(xMinBBox <= " & minX & " AND xMaxBBox >= " & maxX & " AND yMinBBox <= " & minY & " AND yMaxBBox >= " & maxY & ")")
        strSQL.Append(")")

        ' The caller's extra condition is ANDed to the whole spatial filter, wrapped in
        ' parentheses so an OR inside it cannot widen the result.
        If _WhereClause.Trim <> "" Then strSQL.Append(" AND (" & _WhereClause & ")")


        dataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        For Each orteRow As DataRow In dataSet.Tables(0).Rows

            '--- GUID muss vorhanden sein
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("GUID_Ort"), "").ToString = "" Then Continue For

            ' Reset per row, so values from the previous row never carry over when a column is
            ' null or not numeric.
            xGeo = 0.0
            yGeo = 0.0
            geomType = 0
            GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("GUID_Ort"), "").ToString

            ' Null or non-numeric coordinates leave 0.0; numeric values are converted with
            ' CDbl_DE.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("xWGS84"), 0)) Then xGeo = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("xWGS84"), 0))
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("yWGS84"), 0)) Then yGeo = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("yWGS84"), 0))

            geomType = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("Geometrietyp"), 0))

            poGeometry_TableObject = Nothing

            ' Geometrietyp 1 is rebuilt as a point from xWGS84/yWGS84; every other type is read
            ' from the WKB column.
            If geomType = 1 Then
                poGeometry_TableObject = Application.NetObjects.Factory.CreatePoint(New Coordinate(xGeo, yGeo))
            Else
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("WKB"), "").ToString.Trim <> "" Then
                    poGeometry_TableObject = BinaryToGeometry(CType(orteRow.Item("WKB"), Byte()))
                End If
            End If

            ' Rows with null or empty WKB never get a geometry and are skipped here.
            If poGeometry_TableObject Is Nothing Then Continue For

            ' Distance is measured to the buffered search geometry, so any object touching the
            ' buffer scores 0.0.
            distance = poGeometry_TableObject.Distance(gericht)

            ' Strict less-than keeps the first row found among equal distances. Example: distances
            ' 5, 2, 2 select the row with the first 2.
            If distance < shortestDistance OrElse shortestDistance = -1.0 Then
                shortestDistance = distance
                guidOrtClosest = GUID_Ort
            End If

        Next

        Return guidOrtClosest

    End Function

    '#####################################################################################################################################
    '### Filter All
    '#####################################################################################################################################
    Public Function Filter_All(Optional Buffer As Double = 0) As Boolean

        ' Tests every stored search geometry against tblGeometrie and collects the matching
        ' location GUIDs in GUIDs_Orte_Result, optionally mirroring them into the filter table.
        ' Returns False only when the user confirms cancelling; otherwise True, even when the list
        ' is empty.
        Dim strSQL As New StringBuilder
        Dim query As New System.Collections.Generic.List(Of String)
        Dim poGeometry_TableObject As Geometry = Nothing
        Dim gericht As Geometry = Nothing
        Dim intersection As Geometry = Nothing
        Dim poGeometry_TableObject_Intersection As Geometry = Nothing
        Dim minX As String
        Dim minY As String
        Dim maxX As String
        Dim maxY As String
        Dim dataSet As DataSet
        Dim xGeo As Double
        Dim yGeo As Double
        Dim geomType As Integer
        Dim geomValid As Boolean
        Dim GUID_Ort As String

        ' Results from any earlier run are discarded, so each run reports only its own matches.
        If _GUIDs_Orte_Result Is Nothing Then
            _GUIDs_Orte_Result = New clsGUIDCollection(Application)
        Else
            _GUIDs_Orte_Result.Clear()
        End If

        ' The progress window is shown modelessly over the main window; its range is reset for
        ' each search geometry further down.
        If IsShowProgress Then
            _Progress = New frmProgress(False)
            With _Progress
                .Title = Application.Version.AppTitle
                .InfoText = "Orte werden gefiltert... Bitte warten..."
                .MinValue = 0
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .AllowCancel = True
                .Show(Application.System.MainWindow)
                .Refresh()
            End With
        End If

        For i As Integer = 0 To Count_Geometrys - 1

            ' Each stored geometry is copied before buffering, so the list keeps its unbuffered
            ' originals. A failed buffer falls back to the plain copy, and EPSG 4326 is passed
            ' because the list is already projected.
            gericht = Application.NetObjects.Factory.CreateGeometry(_Geometrys.Item(i))
            If gericht Is Nothing Then Continue For
            If Buffer > 0.0 Then
                If Not Application.NetObjects.GISFunctions.BufferGeometry(gericht, 4326, Buffer) Then
                    gericht = Application.NetObjects.Factory.CreateGeometry(_Geometrys.Item(i))
                End If
            End If

            '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
            '- Bounding Box abfragen
            '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
            minX = gericht.EnvelopeInternal.MinX.ToString(CultureInfo.InvariantCulture)
            minY = gericht.EnvelopeInternal.MinY.ToString(CultureInfo.InvariantCulture)
            maxX = gericht.EnvelopeInternal.MaxX.ToString(CultureInfo.InvariantCulture)
            maxY = gericht.EnvelopeInternal.MaxY.ToString(CultureInfo.InvariantCulture)

            '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
            '- SQL
            '–––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
            strSQL.Clear()

            strSQL.Append("SELECT GUID_Ort AS GUID_Ort,WKB AS WKB,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Geometrietyp AS Geometrietyp FROM tblGeometrie WHERE Flag_Deleted=0 AND ")
            ' Same bounding-box candidate test as in Filter_Closest, built fresh for each search
            ' geometry after the builder is cleared.
            strSQL.Append("(")
            strSQL.Append("(xMinBBox >= " & minX & " AND xMinBBox <= " & maxX & " AND yMinBBox >= " & minY & " AND yMinBBox <= " & maxY & ") OR ")
            strSQL.Append("(xMinBBox >= " & minX & " AND xMinBBox <= " & maxX & " AND yMaxBBox >= " & minY & " AND yMaxBBox <= " & maxY & ") OR ")
            strSQL.Append("(xMaxBBox >= " & minX & " AND xMaxBBox <= " & maxX & " AND yMaxBBox >= " & minY & " AND yMaxBBox <= " & maxY & ") OR ")
            strSQL.Append("(xMaxBBox >= " & minX & " AND xMaxBBox <= " & maxX & " AND yMinBBox >= " & minY & " AND yMinBBox <= " & maxY & ") OR ")

            strSQL.Append("(xMinBBox >= " & minX & " AND xMinBBox <= " & maxX & " AND yMinBBox <= " & minY & " AND yMaxBBox >= " & maxY & ") OR ")
            strSQL.Append("(xMaxBBox >= " & minX & " AND xMaxBBox <= " & maxX & " AND yMinBBox <= " & minY & " AND yMaxBBox >= " & maxY & ") OR ")
            strSQL.Append("(yMaxBBox >= " & minY & " AND yMaxBBox <= " & maxY & " AND xMinBBox <= " & minX & " AND xMaxBBox >= " & maxX & ") OR ")
            strSQL.Append("(yMinBBox >= " & minY & " AND yMinBBox <= " & maxY & " AND xMinBBox <= " & minX & " AND xMaxBBox >= " & maxX & ") OR ")
            strSQL.Append("(xMinBBox <= " & minX & " AND xMaxBBox >= " & maxX & " AND yMinBBox <= " & minY & " AND yMaxBBox >= " & maxY & ")")
            strSQL.Append(")")

            If _WhereClause.Trim <> "" Then strSQL.Append(" AND (" & _WhereClause & ")")

            dataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

            If IsShowProgress Then
                With _Progress
                    If Count_Geometrys > 1 Then
                        .InfoText = "Orte werden gefiltert (Geometrie " & CStr(i + 1) & " von " & Count_Geometrys & ")... Bitte warten..."
                    Else
                        .InfoText = "Orte werden gefiltert... Bitte warten..."
                    End If
                    .MinValue = 0
                    ' The bar counts rows of the current geometry's query, so it restarts at 0 for
                    ' each search geometry.
                    .MaxValue = dataSet.Tables(0).Rows.Count
                    .Increment = 1
                    .Value = 0
                    .Refresh()
                End With
            End If

            For Each orteRow As DataRow In dataSet.Tables(0).Rows

                If IsShowProgress Then
                    ' Cancel is checked once per row. Confirming closes the window and returns
                    ' False before the final flush: batched GUIDs not yet written stay unwritten,
                    ' while GUIDs_Orte_Result keeps the matches found so far. Declining resets the
                    ' flag and the run continues.
                    If _Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Filterung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            _Progress.CloseProgress()
                            Return False
                        Else
                            _Progress.IsCancelClicked = False
                        End If
                    End If
                End If

                '--- GUID muss vorhanden sein
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("GUID_Ort"), "").ToString = "" Then Continue For

                ' Per-row state is reset, so a match or geometry from the previous row cannot leak
                ' into this one.
                xGeo = 0.0
                yGeo = 0.0
                geomType = 0
                geomValid = False
                poGeometry_TableObject_Intersection = Nothing
                GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("GUID_Ort"), "").ToString

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("xWGS84"), 0)) Then xGeo = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("xWGS84"), 0))
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("yWGS84"), 0)) Then yGeo = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("yWGS84"), 0))

                geomType = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("Geometrietyp"), 0))

                ' Point rows match on any contact with the search geometry, whatever
                ' SearchModeFilterAll says; the three checks run in turn until one succeeds.
                If geomType = 1 Then

                    poGeometry_TableObject = Application.NetObjects.Factory.CreatePoint(New Coordinate(xGeo, yGeo))

                    If Not geomValid Then
                        If poGeometry_TableObject.Distance(gericht) = 0.0 Then geomValid = True
                    End If
                    If Not geomValid Then
                        If gericht.Contains(poGeometry_TableObject) Then geomValid = True
                    End If
                    If Not geomValid Then
                        If poGeometry_TableObject.Intersects(gericht) Then geomValid = True
                    End If

                Else
                    If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(orteRow.Item("WKB"), "").ToString.Trim <> "" Then

                        poGeometry_TableObject = BinaryToGeometry(CType(orteRow.Item("WKB"), Byte()))

                        Select Case SearchModeFilterAll

                            ' Any contact between the stored object and the search geometry
                            ' matches, including the stored object enclosing it.
                            Case eSearchMode.Intersects

                                If Not geomValid Then
                                    If poGeometry_TableObject.Distance(gericht) = 0.0 Then geomValid = True
                                End If
                                If Not geomValid Then
                                    If poGeometry_TableObject.Contains(gericht) Then geomValid = True
                                End If
                                If Not geomValid Then
                                    If poGeometry_TableObject.Intersects(gericht) Then geomValid = True
                                End If

                            ' Percentage modes accept a stored object that contains the whole
                            ' search geometry. Otherwise they accept it when the share of the
                            ' search geometry inside it, by area for polygon intersections and by
                            ' length for line intersections, exceeds the threshold. Example:
                            ' search area 10 and intersection area 6 give 0.6, which passes the
                            ' 50% mode but not 75% or 90%. Intersections of other types, such as
                            ' points or mixed collections, never match.
                            Case eSearchMode.ContainsMoreThan50Percent

                                If Not geomValid Then
                                    If poGeometry_TableObject.Contains(gericht) Then geomValid = True
                                End If
                                If Not geomValid Then
                                    If poGeometry_TableObject.Intersects(gericht) Then
                                        intersection = poGeometry_TableObject.Intersection(gericht)
                                        Select Case intersection.OgcGeometryType
                                            Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                                                If intersection.Area / gericht.Area > 0.5 Then geomValid = True
                                            Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                                                If intersection.Length / gericht.Length > 0.5 Then geomValid = True
                                        End Select
                                    End If
                                End If

                            Case eSearchMode.ContainsMoreThan75Percent
                                If Not geomValid Then
                                    If poGeometry_TableObject.Contains(gericht) Then geomValid = True
                                End If
                                If Not geomValid Then
                                    If poGeometry_TableObject.Intersects(gericht) Then
                                        intersection = poGeometry_TableObject.Intersection(gericht)
                                        Select Case intersection.OgcGeometryType
                                            Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                                                If intersection.Area / gericht.Area > 0.75 Then geomValid = True
                                            Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                                                If intersection.Length / gericht.Length > 0.75 Then geomValid = True
                                        End Select
                                    End If
                                End If
                            Case eSearchMode.ContainsMoreThan90Percent
                                If Not geomValid Then
                                    If poGeometry_TableObject.Contains(gericht) Then geomValid = True
                                End If
                                If Not geomValid Then
                                    If poGeometry_TableObject.Intersects(gericht) Then
                                        ' Only this mode catches errors from the overlay; an
                                        ' exception here rejects the row instead of ending the
                                        ' run.
                                        Try
                                            intersection = poGeometry_TableObject.Intersection(gericht)
                                            Select Case intersection.OgcGeometryType
                                                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                                                    If intersection.Area / gericht.Area > 0.9 Then geomValid = True
                                                Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                                                    If intersection.Length / gericht.Length > 0.9 Then geomValid = True
                                            End Select
                                        Catch ex As Exception
                                            geomValid = False
                                        End Try
                                    End If
                                End If

                            ' The direction is reversed here: the search geometry must enclose the
                            ' whole stored object.
                            Case eSearchMode.ContainsComplete

                                If Not geomValid Then
                                    If gericht.Contains(poGeometry_TableObject) Then geomValid = True
                                End If

                        End Select

                    End If
                End If

                If geomValid Then

                    ' GUIDs are normalized before the duplicate check, so a location found by
                    ' several search geometries is recorded once in the collection.
                    GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)

                    '-- Der Collection hinzufügen
                    If Not _GUIDs_Orte_Result.Contains(GUID_Ort) Then _GUIDs_Orte_Result.Add(GUID_Ort)

                    '-- In die Filtertabelle einfügen
                    If InsertToFilterTable Then

                        Select Case Application.Database.DBMS
                            ' Access and MySQL insert row by row, first counting existing entries
                            ' so a GUID already in the filter table is not inserted again;
                            ' Flag_Filter is set to True.
                            Case eDBMS.eAccess, eDBMS.eMySQL

                                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*",
                                                                        Application.Database.FilterTableOrte,
                                                                        "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True),
                                                                        0, Nothing, True) = 0 Then

                                    Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "INSERT INTO " & Application.Database.FilterTableOrte & " (GUID_Ort,Flag_Filter) VALUES (" &
                                                                      NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & "," &
                                                                   NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, Application.Database.OLEDBConnection) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                                End If

                            Case Else
                                query.Add(GUID_Ort)
                                ' Other systems collect GUIDs and write them in batches. The flush
                                ' happens once the list exceeds 200, i.e. at the 201st GUID, and
                                ' the list then starts empty again.
                                If query.Count > 200 Then
                                    Call InsertIntoFilterTableOrte(query)
                                    query.Clear()
                                End If

                        End Select

                    End If

                End If

                If IsShowProgress Then
                    If _Progress IsNot Nothing Then _Progress.PerformStep()
                End If

            Next

        Next

        ' Writes the last partial batch. When InsertToFilterTable is False, or the DBMS is Access
        ' or MySQL, the list is empty and the call returns at once.
        Call InsertIntoFilterTableOrte(query)

        If IsShowProgress Then
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
        End If

        Return True

    End Function

    ''' <summary>
    ''' Inserts a batch of GUIDs for SQL Server, PostgreSQL and Oracle with a single INSERT ...
    ''' SELECT; for any other DBMS nothing is written and False is returned.
    ''' </summary>
    Private Function InsertIntoFilterTableOrte(GUIDs_Orte As List(Of String)) As Boolean

        Dim GUIDs As New StringBuilder
        Dim strSQL As New StringBuilder

        ' An empty batch writes nothing and reports success.
        If GUIDs_Orte.Count = 0 Then Return True

        Select Case Application.Database.DBMS

            Case eDBMS.eSQLServer, eDBMS.ePostGreSQL, eDBMS.eOracle

                For Each guid As String In GUIDs_Orte
                    If GUIDs.Length > 0 Then GUIDs.Append(",")
                    GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(guid, Application.Database.OLEDBConnection, ",", True))
                Next

                strSQL.Append("INSERT INTO " & Application.Database.FilterTableOrte & " ")
                ' The left join with Flag_Filter IS NULL keeps only GUIDs that have no filter
                ' entry yet, and the constant 1 fills Flag_Filter. The INSERT has no column list,
                ' so it relies on the filter table's columns being GUID_Ort followed by
                ' Flag_Filter.
                strSQL.Append("SELECT tblGeometrie.GUID_Ort, 1 FROM tblGeometrie LEFT OUTER JOIN " & Application.Database.FilterTableOrte & " ON tblGeometrie.GUID_Ort = " & Application.Database.FilterTableOrte & ".GUID_Ort ")
                strSQL.Append("WHERE tblGeometrie.GUID_Ort IN (" & GUIDs.ToString & ") AND " & Application.Database.FilterTableOrte & ".Flag_Filter IS NULL")

                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

            Case Else
                Return False
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Application is required here: queries, projections, buffering and the result collection all
    ''' go through it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub

End Class
