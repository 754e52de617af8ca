' Collects a set of search geometries in WGS84 and marks database records in tblDaten whose
' xWGS84/yWGS84 point lies inside any of them. AddShapeFile, both AddGeometry overloads and
' RemoveGeometry keep the shared _Geometrys list: every input is copied, optionally buffered,
' projected to EPSG 4326 and, for polygons, repaired before it is stored. The filter methods then
' read that list and the optional WhereClause, pre-select records by each geometry's bounding box
' in SQL, and test each candidate point exactly. Hits are recorded either by setting Flag_Filter=1
' in tblDaten (Access, SQL Server Compact) or by inserting GUIDs into the configured filter table
' (server databases), in batches through InsertIntoFilterTable. Geometries and the GUID collection
' must be filled before Filter_Database, Filter_Data or Filter_All_GUID_Daten is called.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports NORNERIO.Standard.Components.Forms
Imports System.Globalization
Imports System.Windows.Forms

''' <summary>
''' Holds the search geometries, an optional extra SQL condition and a GUID collection, and runs
''' spatial filters over tblDaten; the constructor must receive the application object, since every
''' database and projection call goes through it.
''' </summary>
Public Class clsSpatialQuery_Daten
    ''' <summary>
    ''' Only used as the progress maximum that Filter_All_GUID_Daten shows before its first geometry
    ''' resets the bar to the GUID count.
    ''' </summary>
    Private Const cMaxGUIDs As Integer = 100

    ''' <summary>
    ''' Every entry is in EPSG 4326, because all add paths project to 4326 before storing; the
    ''' filter methods compare these geometries directly with xWGS84/yWGS84 values.
    ''' </summary>
    Private _Geometrys As New List(Of Geometry)
    Private _WhereClause As String = ""
    ''' <summary>
    ''' Used only by AddGeometry to buffer a geometry in its source EPSG before projection.
    ''' </summary>
    Private _Func As New NORNERIO.Standard.GIS.clsFunctions
    ''' <summary>
    ''' Created fresh by each long filter run; its IsCancelClicked flag is polled between steps to
    ''' offer cancelling.
    ''' </summary>
    Private _Progress As frmProgress

    Public ReadOnly Property Geometrys As List(Of Geometry)
        Get
            Return _Geometrys
        End Get
    End Property

    ''' <summary>
    ''' Created in the constructor, so the Add/Clear/Remove wrappers below can call it without a
    ''' null check; Filter_All_GUID_Daten restricts its search to these GUIDs.
    ''' </summary>
    Public Property GUID_Daten As clsGUIDCollection = Nothing

    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' The stored text is trimmed and later appended as " AND (<clause>)" to every
            ' bounding-box condition, so it must be a valid SQL condition on tblDaten columns.
            _WhereClause = value.Trim
        End Set
    End Property

    Public Property Application As clsApplication


    Public ReadOnly Property Count_Geometrys As Object
        Get
            Return _Geometrys.Count
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range indexes, negative or at least the count, return Nothing instead of throwing, so
    ''' callers must check the result.
    ''' </summary>
    Default Public ReadOnly Property Geometry(Index As Integer) As Geometry
        Get
            If Index < 0 Then
                Return Nothing
            ElseIf Index >= Count_Geometrys Then
                Return Nothing
            End If
            Return _Geometrys(Index)
        End Get
    End Property

    ''' <summary>
    ''' Passes the table and the name of its GUID column to the collection, which decides what is
    ''' added; the Boolean result is the collection's.
    ''' </summary>
    Public Function Add_GUID_Daten_Table(Table As DataTable, GUID_FieldName As String) As Boolean
        Return GUID_Daten.AddDataTable(Table, GUID_FieldName)
    End Function

    Public Sub Add_GUID_Daten(GUID_Daten As String)
        Me.GUID_Daten.Add(GUID_Daten)
    End Sub

    Public Sub Clear_GUID_Daten()
        GUID_Daten.Clear()
    End Sub

    Public Sub Remove_GUID_Daten(GUID_Daten As String)
        Me.GUID_Daten.Remove(GUID_Daten)
    End Sub

    ''' <summary>
    ''' Loads all features of a shapefile (or only those whose attribute ShapeField equals
    ''' ShapeValue) and adds each geometry through AddGeometry with the given EPSG and Buffer.
    ''' Returns False if the file is missing, cannot be opened, the field does not exist, or any
    ''' single feature fails to add.
    ''' </summary>
    Public Function AddShapeFile(ShapeFilePath As String, EPSG As Integer, Optional Buffer As Double = 0.0, Optional ShapeField As String = "", Optional ShapeValue As String = "") As Boolean

        Dim Success As Boolean = True

        If Not System.IO.File.Exists(ShapeFilePath) Then
            Return False
        End If

        Dim Shape As Shapefile = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(ShapeFilePath)

        If Shape Is Nothing Then
            Return False
        End If

        Dim Features As FeatureSet = Shape

        ' A blank ShapeField means no attribute filter; otherwise the field must exist, and the
        ' filter expression is built as ShapeField='ShapeValue', so a value of "A" gives the query
        ' Name='A'.
        If ShapeField.Trim <> "" Then
            If Shape.DataTable.Columns.Contains(ShapeField) Then
                Features = NORNERIO.Standard.GIS.clsFunctions.GetQueryFeatureSet(Features, ShapeField & "='" & ShapeValue & "'")
            Else
                Return False
            End If
        End If

        ' Success is combined with And rather than AndAlso, so AddGeometry still runs for the
        ' remaining features after one fails; the result is False if any feature failed.
        For Each Feature As Feature In Features.Features
            Success = Success And AddGeometry(Feature.Geometry, EPSG, Buffer)
        Next

        If Not Shape Is Nothing Then
            Shape.Close()
        End If

        Return Success

    End Function

    ''' <summary>
    ''' Stores a prepared copy of Geometry in the list; Nothing counts as success because there is
    ''' nothing to add. Steps run in order: copy, buffer in the source EPSG, project to 4326,
    ''' repair. A failing buffer or projection, or an invalid non-polygon, returns False and stores
    ''' nothing.
    ''' </summary>
    Public Function AddGeometry(Geometry As Geometry, EPSG As Integer, Optional Buffer As Double = 0.0) As Boolean

        If Geometry Is Nothing Then Return True

        ' The caller's object is never modified; buffering and projection both work on this copy.
        Dim G As Geometry = Application.NetObjects.GISFunctions.CopyGeometrie(Geometry)

        ' Buffering happens before projection, so the buffer is computed together with the source
        ' EPSG passed in, not in degrees.
        If Buffer > 0 Then
            If Not _Func.BufferGeometry(G, EPSG, Buffer) Then
                Return False
            End If
        End If

        ' Input already in 4326 is kept as is; anything else is projected to 4326 so it matches
        ' the xWGS84/yWGS84 columns.
        If EPSG <> 4326 Then
            If Not Application.NetObjects.Projection.ProjectGeometry(G, EPSG, 4326) Then
                Return False
            End If
        End If

        ' Invalid polygons and multipolygons (for example self-intersecting rings) are replaced by
        ' Buffer(0), which rebuilds a valid area; invalid points or lines cannot be repaired this
        ' way and are rejected.
        If Not G.IsValid Then
            If G.OgcGeometryType = OgcGeometryType.Polygon Or G.OgcGeometryType = OgcGeometryType.MultiPolygon Then
                G = G.Buffer(0)
            Else
                Return False
            End If
        End If

        ' Prevents storing the same geometry twice, which would make the filters test the same
        ' area twice; equality is decided by the geometry's Equals used by List.Contains.
        If _Geometrys.Contains(G) = False Then
            _Geometrys.Add(G)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Loads the place with this GUID and adds its geometry as already in EPSG 4326; returns False
    ''' when the place has no geometry.
    ''' </summary>
    Public Function AddGeometry(GUID_Ort As String, Optional Buffer As Double = 0.0) As Boolean
        Dim Ort As New clsOrt(Application, GUID_Ort, False)

        If Not Ort.Geometry Is Nothing Then
            Return AddGeometry(Ort.Geometry, 4326, Buffer)
        End If

        Return False
    End Function


    ''' <summary>
    ''' Removes the entry equal to the projected copy of Geometry. No buffer or Buffer(0) repair is
    ''' applied here, so only a geometry stored without those changes can be matched; an absent
    ''' geometry or Nothing still returns True.
    ''' </summary>
    Public Function RemoveGeometry(Geometry As Geometry, EPSG As Integer) As Boolean

        If Geometry Is Nothing Then Return True

        Dim G As Geometry = Application.NetObjects.GISFunctions.CopyGeometrie(Geometry)

        If EPSG <> 4326 Then
            If Not Application.NetObjects.Projection.ProjectGeometry(G, EPSG, 4326) Then
                Return False
            End If
        End If

        If _Geometrys.Contains(G) Then
            _Geometrys.Remove(G)
        End If

        Return True

    End Function

    Public Sub ClearGeometrys()
        If Not _Geometrys Is Nothing Then
            _Geometrys.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Resetting of the existing filter flags is left entirely to Reset_Flag_Filter; geometries and
    ''' GUIDs stay as they are.
    ''' </summary>
    Public Sub ClearFilterTable()
        Application.NetObjects.Functions.Reset_Flag_Filter(Application)
    End Sub

    ''' <summary>
    ''' Tests a single record's point against the stored geometries and returns True at the first
    ''' geometry that holds it. When InsertToFilterTable is set, the hit is also written: Access
    ''' updates tblDaten, every other DBMS inserts into the filter table unless a row for the GUID
    ''' already exists.
    ''' </summary>
    Public Function Filter_Data(xWGS84 As Double, yWGS84 As Double, GUID_Daten As String, InsertToFilterTable As Boolean) As Boolean

        Dim Geometry As Geometry
        Dim Inside As Boolean = False

        If GUID_Daten.Trim = "" Then
            Return False
        End If

        ' A point at exactly 0,0 is treated as a record without coordinates and never matches.
        If xWGS84 = 0.0 And yWGS84 = 0.0 Then
            Return False
        End If

        For i As Integer = 0 To Count_Geometrys - 1

            Geometry = _Geometrys(i)

            If Geometry Is Nothing Then
                Continue For
            End If

            Dim Point As Point = Application.NetObjects.Factory.CreatePoint(New Coordinate(xWGS84, yWGS84))

            If Inside = False Then
                ' A distance of zero means the point lies inside or on the border; a point on the
                ' boundary is not counted by Contains alone, so this test also catches border
                ' points.
                If Geometry.Distance(Point) = 0.0 Then
                    Inside = True
                End If
            End If

            If Inside = False Then
                If Geometry.Contains(Point) Then
                    Inside = True
                End If
            End If

            If Inside Then
                ' Normalised here so that the same formatted GUID is used in the SQL below.
                GUID_Daten = FormatGUID_Std(GUID_Daten)

                If InsertToFilterTable Then
                    Select Case Application.Database.DBMS
                        Case eDBMS.eAccess
                            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET Flag_Filter=1 WHERE GUID_Daten=(" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

                        Case Else
                            ' The DCount guard keeps repeated calls for the same GUID from
                            ' inserting duplicate filter rows.
                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", Application.Database.FilterTable, "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), 0, Nothing, True) = 0 Then
                                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "INSERT INTO " & Application.Database.FilterTable & " (GUID_Daten,Flag_Filter) VALUES (" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True) & ",1)", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                            End If
                    End Select
                End If

                ' Returns after the first matching geometry, so a point inside several geometries
                ' is written once.
                Return True
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Marks all tblDaten records inside any stored geometry, showing a cancellable progress
    ''' dialog. Large areas are split via clsPolygonRasters: extents from Rasters_Filled are flagged
    ''' by bounding box alone in bulk SQL, while Rasters_Cutted parts and small geometries get a
    ''' per-point test. Returns False only when the user confirms cancelling; rows already flagged
    ''' stay flagged.
    ''' </summary>
    Public Function Filter_Database() As Boolean

        Dim bInside As Boolean = False
        Dim Geometry As Geometry = Nothing
        Dim GUIDs_Daten As New List(Of String)
        Dim keysXY As New HashSet(Of String)
        Dim Rasters_To_Filter As New List(Of Geometry)
        Dim Geometrys_Without_Raster As New List(Of Geometry)
        Dim PR As New clsPolygonRasters
        Dim Dataset As System.Data.DataSet
        Dim sWhere As New System.Text.StringBuilder
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim GUID_Daten As String
        Dim C As Integer
        Dim Key_xy As String = ""
        Dim sWhere_xWGS84_yWGS84 As String = ""
        Dim Text As String = ""

        ' A new dialog per run; its maximum is re-set before each phase so the bar restarts at
        ' zero.
        _Progress = New frmProgress(False)

        With _Progress
            .Title = Application.Version.AppTitle
            .InfoText = "Geometrieobjekte werden verarbeitet... Bitte warten..."
            .MinValue = 0
            .MaxValue = Count_Geometrys
            .Value = 0
            .Increment = 1
            .AllowCancel = True
            .Show(Application.System.MainWindow)
        End With

        C = 0

        For i As Integer = 0 To Count_Geometrys - 1

            Geometry = _Geometrys(i)

            ' Geometries whose envelope has zero width and zero height (single points) cannot
            ' enclose records and are skipped in every phase.
            If (Geometry.EnvelopeInternal.MinX = Geometry.EnvelopeInternal.MaxX And Geometry.EnvelopeInternal.MinY = Geometry.EnvelopeInternal.MaxY) Then
                Continue For
            End If

            sWhere.Clear()
            sWhere.Append("(")
            sWhere.Append("xWGS84 >= " & Geometry.EnvelopeInternal.MinX.ToString(CultureInfo.InvariantCulture) & " AND xWGS84 <= " & Geometry.EnvelopeInternal.MaxX.ToString(CultureInfo.InvariantCulture) & " AND ")
            sWhere.Append("yWGS84 >= " & Geometry.EnvelopeInternal.MinY.ToString(CultureInfo.InvariantCulture) & " AND yWGS84 <= " & Geometry.EnvelopeInternal.MaxY.ToString(CultureInfo.InvariantCulture))
            sWhere.Append(")")

            ' The user's WhereClause is added to every envelope query, so the counts and
            ' selections below only include records meeting it.
            If Me.WhereClause.Trim <> "" Then
                sWhere.Append(" AND (" & Me.WhereClause & ")")
            End If

            ' Geometries whose envelope holds more than 25000 matching records go to the raster
            ' path; at or below that count, the per-point test is used directly.
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", sWhere.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 25000 Then
                Rasters_To_Filter.Add(Geometry)
            Else
                Geometrys_Without_Raster.Add(Geometry)
            End If

        Next

        ' Phase two: splitting the large geometries, with one progress step per geometry.
        With _Progress
            .InfoText = "Geometrieobjekte werden verarbeitet... Bitte warten..."
            .MinValue = 0
            .MaxValue = Rasters_To_Filter.Count
            .Increment = 1
            .Value = 0
            .Refresh()
        End With

        If Rasters_To_Filter.Count > 0 Then

            For Each G As Geometry In Rasters_To_Filter
                If _Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Filterung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        _Progress.CloseProgress()
                        Return False
                    Else
                        _Progress.IsCancelClicked = False
                    End If
                End If
                ' A geometry that AddPolygon cannot split falls back to the per-point list, so it
                ' is still filtered, only more slowly.
                If Not PR.AddPolygon(G, 4326) Then Geometrys_Without_Raster.Add(G)
                _Progress?.PerformStep()
            Next

            ' The cut raster geometries are only partly covered, so each goes through the exact
            ' point test later together with the small geometries.
            For Each R As Geometry In PR.Rasters_Cutted
                Geometrys_Without_Raster.Add(R)
            Next

            ' 1. Vollständige Raster verarbeiten

            With _Progress
                .InfoText = "Vollständige Raster verarbeiten... Bitte warten..."
                .MinValue = 0
                .MaxValue = PR.Rasters_Filled.Count
                .Increment = 1
                .Value = 0
                .Refresh()
            End With

            ' Every record inside a filled extent's bounds that also meets WhereClause is flagged
            ' without a point test.
            For Each R As Extent In PR.Rasters_Filled

                ' Zero-size extents are skipped but still advance the bar so it reaches its
                ' maximum.
                If R.MinX = R.MaxX AndAlso R.MinY = R.MaxY Then
                    _Progress?.PerformStep()
                    Continue For
                End If

                If _Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Filterung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        _Progress.CloseProgress()
                        Return False
                    Else
                        _Progress.IsCancelClicked = False
                    End If
                End If

                sWhere.Clear()
                sWhere.Append("(")
                sWhere.Append("xWGS84 >= " & R.MinX.ToString(CultureInfo.InvariantCulture) & " AND xWGS84 <= " & R.MaxX.ToString(CultureInfo.InvariantCulture) & " AND ")
                sWhere.Append("yWGS84 >= " & R.MinY.ToString(CultureInfo.InvariantCulture) & " AND yWGS84 <= " & R.MaxY.ToString(CultureInfo.InvariantCulture))
                sWhere.Append(")")


                If Me.WhereClause.Trim <> "" Then
                    sWhere.Append(" AND (" & Me.WhereClause & ")")
                End If

                ' The bounding condition is saved because sWhere is reused below to build the full
                ' INSERT or UPDATE statement.
                sWhere_xWGS84_yWGS84 = sWhere.ToString

                Select Case Application.Database.DBMS

                    Case eDBMS.eSQLServer

                        sWhere.Clear()
                        sWhere.Append("INSERT INTO " & Application.Database.FilterTable & " ")
                        ' The LEFT JOIN with Flag_Filter IS NULL selects only GUIDs not yet in the
                        ' filter table, so each run of this INSERT adds up to 10000 new rows and
                        ' never duplicates one.
                        sWhere.Append("SELECT TOP (10000) tblDaten.GUID_Daten, 1 FROM tblDaten LEFT OUTER JOIN " & Application.Database.FilterTable & " ON tblDaten.GUID_Daten = " & Application.Database.FilterTable & ".GUID_Daten ")
                        sWhere.Append("WHERE " & sWhere_xWGS84_yWGS84 & " AND " & Application.Database.FilterTable & ".Flag_Filter IS NULL")

                        ' Repeats the batch until Execute returns 0, meaning no unflagged records
                        ' remain in the extent; for example 23500 records need three inserts of
                        ' 10000, 10000 and 3500, then a fourth that returns 0.
                        While True
                            If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sWhere.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
                                Exit While
                            End If
                        End While

                    Case eDBMS.ePostGreSQL

                        sWhere.Clear()
                        sWhere.Append("INSERT INTO " & Application.Database.FilterTable & " ")
                        sWhere.Append("SELECT tblDaten.GUID_Daten, 1 FROM tblDaten LEFT OUTER JOIN " & Application.Database.FilterTable & " ON tblDaten.GUID_Daten = " & Application.Database.FilterTable & ".GUID_Daten ")
                        ' Same batching as SQL Server, with LIMIT 10000 instead of TOP.
                        sWhere.Append("WHERE " & sWhere_xWGS84_yWGS84 & " AND " & Application.Database.FilterTable & ".Flag_Filter IS NULL LIMIT 10000")

                        While True
                            If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sWhere.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
                                Exit While
                            End If
                        End While

                    Case eDBMS.eOracle

                        sWhere.Clear()
                        sWhere.Append("INSERT INTO " & Application.Database.FilterTable & " ")
                        sWhere.Append("SELECT tblDaten.GUID_Daten, 1 FROM tblDaten LEFT OUTER JOIN " & Application.Database.FilterTable & " ON tblDaten.GUID_Daten = " & Application.Database.FilterTable & ".GUID_Daten ")
                        ' Same batching, with ROWNUM < 10001 capping each insert at 10000 rows.
                        sWhere.Append("WHERE " & sWhere_xWGS84_yWGS84 & " AND " & Application.Database.FilterTable & ".Flag_Filter IS NULL AND ROWNUM < 10001")

                        While True
                            If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sWhere.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
                                Exit While
                            End If
                        End While

                    ' Access and SQL Server CE set Flag_Filter on tblDaten for the whole extent in one UPDATE,
                    ' with no batching and no filter table.
                    Case eDBMS.eAccess, eDBMS.eSQLServerCompact
                        sWhere.Clear()
                        sWhere.Append("UPDATE tblDaten SET Flag_Filter=1 ")
                        sWhere.Append("WHERE " & sWhere_xWGS84_yWGS84)
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sWhere.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

                End Select

                _Progress?.PerformStep()

            Next

        End If

        ' C is reset to hold the total candidate count for the per-point phase.
        C = 0
        If Rasters_To_Filter.Count > 0 Then
            Text = "Geschnittene Raster verarbeiten... Bitte warten..."
        Else
            Text = "Beobachtungen werden gefiltert... Bitte warten..."
        End If

        With _Progress
            .InfoText = Text
            .MinValue = 0
            .MaxValue = Geometrys_Without_Raster.Count
            .Increment = 1
            .Value = 0
            .Refresh()
        End With

        ' First pass over the per-point list only counts candidate records per envelope, so the
        ' next progress bar can run per record.
        For Each G As Geometry In Geometrys_Without_Raster

            If (G.EnvelopeInternal.MinX = G.EnvelopeInternal.MaxX And G.EnvelopeInternal.MinY = G.EnvelopeInternal.MaxY) Then
                _Progress?.PerformStep()
                Continue For
            End If

            If _Progress.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie die Filterung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    _Progress.CloseProgress()
                    Return False
                Else
                    _Progress.IsCancelClicked = False
                End If
            End If

            _Progress?.PerformStep()

            sWhere.Clear()
            sWhere.Append("(")
            sWhere.Append("xWGS84 >= " & G.EnvelopeInternal.MinX.ToString(CultureInfo.InvariantCulture) & " AND xWGS84 <= " & G.EnvelopeInternal.MaxX.ToString(CultureInfo.InvariantCulture) & " AND ")
            sWhere.Append("yWGS84 >= " & G.EnvelopeInternal.MinY.ToString(CultureInfo.InvariantCulture) & " AND yWGS84 <= " & G.EnvelopeInternal.MaxY.ToString(CultureInfo.InvariantCulture))
            sWhere.Append(")")
            If Me.WhereClause.Trim <> "" Then
                sWhere.Append(" AND (" & Me.WhereClause & ")")
            End If

            ' Example: envelopes holding 1200 and 800 records give C = 2000 as the maximum of the
            ' next bar.
            C += Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", sWhere.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

        Next

        ' Phase four: one progress step per record read below.
        With _Progress
            .InfoText = Text
            .MinValue = 0
            .MaxValue = C
            .Increment = 1
            .Value = 0
            .Refresh()
        End With

        For Each G As Geometry In Geometrys_Without_Raster

            ' Degenerate envelopes are skipped here too, stepping the bar to keep its count
            ' aligned with the counting pass.
            If (G.EnvelopeInternal.MinX = G.EnvelopeInternal.MaxX And G.EnvelopeInternal.MinY = G.EnvelopeInternal.MaxY) Then
                _Progress?.PerformStep()
                Continue For
            End If

            sWhere.Clear()
            sWhere.Append("(")
            sWhere.Append("xWGS84 >= " & G.EnvelopeInternal.MinX.ToString(CultureInfo.InvariantCulture) & " AND xWGS84 <= " & G.EnvelopeInternal.MaxX.ToString(CultureInfo.InvariantCulture) & " AND ")
            sWhere.Append("yWGS84 >= " & G.EnvelopeInternal.MinY.ToString(CultureInfo.InvariantCulture) & " AND yWGS84 <= " & G.EnvelopeInternal.MaxY.ToString(CultureInfo.InvariantCulture))
            sWhere.Append(")")

            If Me.WhereClause.Trim <> "" Then
                sWhere.Append(" AND (" & Me.WhereClause & ")")
            End If

            ' Loads every record in the envelope, with its coordinates and GUID, for the exact
            ' point test.
            Dataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, GUID_Daten AS GUID_Daten FROM tblDaten WHERE " & sWhere.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, False, 0)

            For Each R As DataRow In Dataset.Tables(0).Rows

                xWGS84 = CDbl_DE(NZ(R("xWGS84"), 0))
                yWGS84 = CDbl_DE(NZ(R("yWGS84"), 0))
                GUID_Daten = NZ(R("GUID_Daten"), "").ToString

                If _Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Filterung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        _Progress.CloseProgress()
                        Return False
                    Else
                        _Progress.IsCancelClicked = False
                    End If
                End If

                _Progress?.PerformStep()

                ' Records without a GUID or with coordinates 0,0 cannot be flagged or placed and
                ' are passed over.
                If GUID_Daten.Trim = "" Then Continue For

                If xWGS84 = 0.0 And yWGS84 = 0.0 Then
                    Continue For
                End If

                bInside = False

                ' The key rounds coordinates to 8 decimals; keysXY lives for the whole run, so
                ' once one record at a position is inside any geometry, later records at the same
                ' key are taken as inside without a new geometric test.
                Key_xy = xWGS84.ToString("0.00000000") & "-" & yWGS84.ToString("0.00000000")
                If keysXY.Contains(Key_xy) Then
                    bInside = True
                End If

                If Not bInside Then
                    Dim Point As Point = Application.NetObjects.Factory.CreatePoint(New Coordinate(xWGS84, yWGS84))

                    ' Distance zero catches points on the border as well as inside; Contains is
                    ' the fallback test.
                    If G.Distance(Point) = 0.0 Then
                        bInside = True
                    End If

                    If Not bInside Then
                        If G.Contains(Point) Then
                            bInside = True
                        End If
                    End If
                End If


                If bInside Then

                    ' Only hits are remembered, so a key that tested outside one geometry is
                    ' tested again against the next geometry.
                    If Not keysXY.Contains(Key_xy) Then
                        keysXY.Add(Key_xy)
                    End If

                    Select Case Application.Database.DBMS
                        ' Access and SQL Server Compact flag each hit immediately in tblDaten;
                        ' other databases collect GUIDs and insert them in batches.
                        Case eDBMS.eAccess, eDBMS.eSQLServerCompact
                            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET Flag_Filter=1 WHERE GUID_Daten=(" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

                        Case Else
                            ' GUID hinzufügen.
                            GUIDs_Daten.Add(GUID_Daten)
                            ' 200 Observations in die FilterTable eintragen
                            If GUIDs_Daten.Count > 200 Then
                                ' The list reaches 201 GUIDs before it is flushed and cleared, so
                                ' each batch holds 201 GUIDs.
                                InsertIntoFilterTable(GUIDs_Daten)
                                GUIDs_Daten.Clear()
                            End If
                    End Select


                End If

            Next

        Next

        ' Jetzt die restlichen Daten in die FilterTable eintragen.
        InsertIntoFilterTable(GUIDs_Daten)

        ' Before this, the remaining collected GUIDs (fewer than 201) are flushed; for Access or
        ' Compact the list stays empty and nothing is written.
        _Progress?.CloseProgress()

        Return True

    End Function

    ''' <summary>
    ''' Inserts the given GUIDs into the filter table with one INSERT ... SELECT for SQL Server,
    ''' Oracle or PostgreSQL. An empty list returns True without touching the database; other DBMS
    ''' values return False. Callers ignore the result.
    ''' </summary>
    Private Function InsertIntoFilterTable(GUIDs_Daten As List(Of String)) As Boolean

        Dim GUIDs As New System.Text.StringBuilder
        Dim SQL As New System.Text.StringBuilder


        ' Lets callers flush unconditionally at the end of a run without checking for leftovers.
        If GUIDs_Daten.Count = 0 Then Return True

        Select Case Application.Database.DBMS
            ' Each GUID is formatted for the connection and joined with commas into one IN list;
            ' the same GUID appearing twice in the list still matches its tblDaten row only once.
            Case eDBMS.eSQLServer, eDBMS.eOracle, eDBMS.ePostGreSQL
                ' GUIDs_Daten ist eine Liste mit allen zu filternden GUIDs
                For Each GUID As String In GUIDs_Daten
                    If GUIDs.Length > 0 Then
                        GUIDs.Append(",")
                    End If
                    GUIDs.Append(FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True))
                Next
                SQL.Append("INSERT INTO " & Application.Database.FilterTable & " ")
                SQL.Append("SELECT tblDaten.GUID_Daten, 1 FROM tblDaten LEFT OUTER JOIN " & Application.Database.FilterTable & " ON tblDaten.GUID_Daten = " & Application.Database.FilterTable & ".GUID_Daten ")
                ' The LEFT JOIN with Flag_Filter IS NULL keeps GUIDs already in the filter table
                ' out, so repeated hits across batches or geometries do not create duplicate rows.
                SQL.Append("WHERE tblDaten.GUID_Daten IN (" & GUIDs.ToString & ") AND " & Application.Database.FilterTable & ".Flag_Filter IS NULL")
                GUIDs.Clear()
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                Return True


            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Like Filter_Database but limited to the GUIDs in GUID_Daten: for each stored geometry, the
    ''' GUIDs are sent in chunks, records in the envelope and in the chunk are loaded, and each
    ''' point is tested exactly. Hits are flagged in tblDaten or batched into the filter table as in
    ''' Filter_Database. Returns False only when the user confirms cancelling.
    ''' </summary>
    Public Function Filter_All_GUID_Daten() As Boolean
        Dim SbWhereGeometry As New System.Text.StringBuilder
        Dim sbWhereGUID_Daten As New System.Text.StringBuilder
        Dim Ds As System.Data.DataSet
        Dim Geometry As Geometry = Nothing
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim sGUID_Daten As String
        Dim GUIDs_Daten As New List(Of String)
        Dim bInside As Boolean = False

        _Progress = New frmProgress(False)

        With _Progress
            .Title = Application.Version.AppTitle
            .InfoText = "Beobachtungen werden gefiltert... Bitte warten..."
            .MinValue = 0
            ' This maximum only holds until the first geometry sets it to the GUID count.
            .MaxValue = cMaxGUIDs
            .Value = 0
            .Increment = 1
            .AllowCancel = True
            .Show(Application.System.MainWindow)
        End With

        For i As Integer = 0 To Count_Geometrys - 1

            Geometry = _Geometrys(i)

            If Geometry Is Nothing Then
                Continue For
            Else
                With _Progress
                    If Count_Geometrys > 1 Then
                        .InfoText = "Beobachtungen werden gefiltert (Geometrie " & i + 1 & " von " & Count_Geometrys & ")... Bitte warten..."
                    Else
                        .InfoText = "Beobachtungen werden gefiltert... Bitte warten..."
                    End If

                    .MinValue = 0
                    ' The bar restarts for each geometry with one step per GUID, so with 3
                    ' geometries and 500 GUIDs it fills three times.
                    .MaxValue = GUID_Daten.Count
                    .Increment = 1
                    .Value = 0
                    .Refresh()
                End With

                ' The envelope condition and WhereClause are built once per geometry and combined
                ' with each GUID chunk below.
                SbWhereGeometry.Clear()
                SbWhereGeometry.Append("WHERE (")
                SbWhereGeometry.Append("xWGS84 >= " & Geometry.EnvelopeInternal.MinX.ToString(CultureInfo.InvariantCulture) & " AND xWGS84 <= " & Geometry.EnvelopeInternal.MaxX.ToString(CultureInfo.InvariantCulture) & " AND ")
                SbWhereGeometry.Append("yWGS84 >= " & Geometry.EnvelopeInternal.MinY.ToString(CultureInfo.InvariantCulture) & " AND yWGS84 <= " & Geometry.EnvelopeInternal.MaxY.ToString(CultureInfo.InvariantCulture))

                SbWhereGeometry.Append(")")
                If _WhereClause.Trim <> "" Then
                    SbWhereGeometry.Append(" AND (" & _WhereClause & ")")
                End If

                ' With an empty GUID collection this loop does not run, and nothing is filtered
                ' for this geometry.
                For i2 As Integer = 0 To GUID_Daten.Count - 1

                    If _Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Filterung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            _Progress.CloseProgress()
                            Return False
                        Else
                            _Progress.IsCancelClicked = False
                        End If
                    End If

                    If sbWhereGUID_Daten.Length = 0 Then
                        sbWhereGUID_Daten.Append(FormatGUID(GUID_Daten(i2), Application.Database.OLEDBConnection, ",", True))
                    Else
                        sbWhereGUID_Daten.Append("," & FormatGUID(GUID_Daten(i2), Application.Database.OLEDBConnection, ",", True))
                    End If

                    ' A chunk is queried once its text exceeds MaxQueryLength or at the last GUID,
                    ' so every GUID is sent and the builder is empty again before the next
                    ' geometry.
                    If sbWhereGUID_Daten.ToString.Length > Application.Database.MaxQueryLength Or i2 = GUID_Daten.Count - 1 Then

                        ' Clearing right after the query starts the next chunk fresh; the envelope
                        ' and WhereClause limit the rows returned to candidates of this geometry.
                        Ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten,xWGS84 AS xWGS84,yWGS84 AS yWGS84 FROM tblDaten " & SbWhereGeometry.ToString & " AND (GUID_Daten IN (" & sbWhereGUID_Daten.ToString & "))", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, False, 0)
                        sbWhereGUID_Daten.Clear()

                        For Each R As DataRow In Ds.Tables(0).Rows

                            If _Progress.IsCancelClicked Then
                                If MessageBox.Show("Möchten Sie die Filterung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                                    _Progress.CloseProgress()
                                    Return False
                                Else
                                    _Progress.IsCancelClicked = False
                                End If
                            End If

                            xWGS84 = CDbl_DE(NZ(R("xWGS84"), 0))
                            yWGS84 = CDbl_DE(NZ(R("yWGS84"), 0))
                            sGUID_Daten = NZ(R("GUID_Daten"), "").ToString

                            If sGUID_Daten.Trim = "" Then Continue For

                            If xWGS84 = 0.0 And yWGS84 = 0.0 Then
                                Continue For
                            End If

                            bInside = False

                            Dim Point As Point = Application.NetObjects.Factory.CreatePoint(New Coordinate(xWGS84, yWGS84))

                            ' Points on the border have distance zero and count as inside;
                            ' Contains is checked only when the distance is greater than zero.
                            If Geometry.Distance(Point) = 0.0 Then
                                bInside = True
                            End If

                            If Not bInside Then
                                If Geometry.Contains(Point) Then
                                    bInside = True
                                End If
                            End If

                            If bInside Then
                                ' Access and Compact flag immediately; other databases collect
                                ' GUIDs and flush them in batches of 201.
                                Select Case Application.Database.DBMS
                                    Case eDBMS.eAccess, eDBMS.eSQLServerCompact
                                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET Flag_Filter=1 WHERE GUID_Daten=(" & FormatGUID(sGUID_Daten, Application.Database.OLEDBConnection, ",", True) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                                    Case Else
                                        GUIDs_Daten.Add(sGUID_Daten)
                                        ' 200 Observations in die FilterTable eintragen
                                        If GUIDs_Daten.Count > 200 Then
                                            InsertIntoFilterTable(GUIDs_Daten)
                                            GUIDs_Daten.Clear()
                                        End If
                                End Select
                            End If

                        Next

                    End If

                    _Progress?.PerformStep()

                Next

            End If

        Next

        ' Flushes the GUIDs left over after the last batch; with an empty list this does nothing.
        InsertIntoFilterTable(GUIDs_Daten)

        _Progress?.CloseProgress()

        Return True

    End Function

    ''' <summary>
    ''' Sets Application before creating the GUID collection, since the collection is built from it;
    ''' all methods here depend on both.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me.Application = Application
        GUID_Daten = New clsGUIDCollection(Me.Application)
    End Sub
    Private Enum eIntersectMode
        Contains = 1
        Intersects = 2
        Outside = 3
    End Enum
End Class
