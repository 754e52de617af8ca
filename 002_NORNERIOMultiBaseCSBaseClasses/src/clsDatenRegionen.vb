' Assigns each record in tblDaten to the regions near its coordinates and stores one row per
' region in tblDatenRegionen, using either polygons from a shape file or a federal-state
' (Bundesland) feature set. CalculateDatenRegionen loads and projects the polygons, then reads
' pending records in batches, runs a box search and a distance test for each, and writes the
' results back. Results for coordinates already seen in the same run are reused from a dictionary
' keyed by coordinates and tolerance. Shape-file results and Bundesland results share the table
' and are told apart by whether Bundesland is NULL. ResetAllData empties the table. A busy flag
' keeps two calculations from overlapping.
Imports System.Collections.Generic
Imports System.Text

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsCoordinateSystems

Imports DotSpatial.Data

Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

''' <summary>
''' Works against the database, system objects and NetObjects helpers reached through Applikation,
''' and reports progress through the LogError and LogAction events and an optional progress window.
''' </summary>
Public Class clsDatenRegionen

#Region "Public Enumerations"

    ''' <summary>
    ''' Picks the polygon source: ShapeFile uses ShapeFile and ShapeField, Bundesland uses the
    ''' feature set from NetObjects.Bundesland. The choice also decides which rows of
    ''' tblDatenRegionen count as done and are replaced.
    ''' </summary>
    Public Enum eModus
        ShapeFile = 1
        Bundesland = 2
    End Enum

#End Region 'Public Enumerations

#Region "Structures"

    ''' <summary>
    ''' One region hit for a record, later written as one row of tblDatenRegionen.
    ''' </summary>
    Private Structure Data
        ''' <summary>
        ''' Whole-number distance to the polygon. Double distances are rounded on assignment, so
        ''' 1234.6 is stored as 1235.
        ''' </summary>
        Public Entfernung As Integer
        ''' <summary>
        ''' The distance reduced by the record's tolerance and clamped at 0.
        ''' </summary>
        Public EntfernungToleranz As Integer
        ''' <summary>
        ''' Value of ShapeField from the matched shape-file feature. Empty in Bundesland mode.
        ''' </summary>
        Public Region As String
        ''' <summary>
        ''' Value of the feature's Bundesland column in Bundesland mode. In shape-file mode it is
        ''' -1.
        ''' </summary>
        Public Bundesland As Integer
    End Structure

#End Region 'Structures

#Region "Private Variables"

    ''' <summary>
    ''' Progress window shared by both public methods. It is Nothing unless IsShowProgress is set
    ''' while one of them runs.
    ''' </summary>
    Private _Progress As Standard.Components.Forms.frmProgress = Nothing

    ''' <summary>
    ''' Set only inside the SyncLock in CalculateDatenRegionen. It is cleared in its Finally block
    ''' only by the call that set it.
    ''' </summary>
    Private _IsBusy As Boolean = False

    ''' <summary>
    ''' Cache for one run, keyed by "x-y-tolerance" built from the raw database coordinates. Each
    ''' key maps to the region hits computed for that key. The dictionary also serves as the lock
    ''' object for the busy check.
    ''' </summary>
    Private _DatenRegionData As New Dictionary(Of String, List(Of Data))

#End Region 'Private Variables

#Region "Public Events"

    'Delegate für das Ereignis LogError
    Public Delegate Sub LogErrorEventHandler(ErrMsg As String)

    'Ereignis welches aufgerufen wird, wenn ein Fehler aufgetreten ist 
    Public Event LogError As LogErrorEventHandler

    'Delegate für das Ereignis LogAction
    Public Delegate Sub LogActionEventHandler(Action As String)

    'Ereignis welches aufgerufen wird, wenn die Berechnung Fortschritte macht
    Public Event LogAction As LogActionEventHandler

#End Region 'Public Events

#Region "Public Properties"

    ''' <summary>
    ''' Read several times during a run. Changing it while CalculateDatenRegionen runs would mix the
    ''' two kinds of rows.
    ''' </summary>
    Public Property Modus As eModus = eModus.ShapeFile

    ''' <summary>
    ''' Checked only at the start of each batch, so a batch that has begun is finished before the
    ''' loop ends.
    ''' </summary>
    Public Property CancelRequested As Boolean = False

    Public Property Applikation As clsApplication = Nothing

    Public ReadOnly Property IsBusy As Boolean
        Get
            Return _IsBusy
        End Get
    End Property

    ''' <summary>
    ''' Largest accepted distance, in the units of the projected coordinates. The search box is this
    ''' much plus 11100 in each direction. With 0, only points whose tolerance-reduced distance
    ''' comes to 0 get a region.
    ''' </summary>
    Public Property MaxDistance As Integer = 100000

    Public Property IsShowProgress As Boolean = False

    ''' <summary>
    ''' Full path of the shape file. The same path is passed to FromESRIPRJFile to read the
    ''' coordinate system.
    ''' </summary>
    Public Property ShapeFile As String = ""

    ''' <summary>
    ''' Name of the attribute column whose value is stored as Region. It must exist in the shape
    ''' file's DataTable, or the run stops.
    ''' </summary>
    Public Property ShapeField As String = ""

    ''' <summary>
    ''' Upper limit on the records handled in one run, counted across all batches. 0 means no limit.
    ''' </summary>
    Public Property MaxCalcItems As Integer = 0

#End Region 'Public Properties

#Region "Constructors"

    ''' <summary>
    ''' Only stores the application object. All settings are taken from the properties when a method
    ''' runs.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me.Applikation = Application
    End Sub

#End Region 'Constructors

#Region "Public Functions"

    ''' <summary>
    ''' Deletes every row of tblDatenRegionen, showing progress sized to the current row count. It
    ''' returns True when there was nothing to delete and also once the delete call returns.
    ''' </summary>
    Public Function ResetAllData() As Boolean
        Dim lngAnz As Integer = 0

        ' Counts with an empty criterion, so every row of the table is counted.
        lngAnz = Applikation.NetObjects.Access.DCount(Applikation.Database.OLEDBConnection,
                                                       "*",
                                                       "tblDatenRegionen",
                                                       "",
                                                       Applikation.Database.CommandTimeOut,
                                                       Applikation.Database.OLEDBTransaction, True)

        ' An empty table skips the window and the delete.
        If Not lngAnz > 0 Then Return True

        ' Closes any window left over from an earlier call before a new one is made.
        _Progress?.CloseProgress()
        _Progress?.Dispose()

        _Progress = Nothing

        If Me.IsShowProgress = True Then
            _Progress = New Standard.Components.Forms.frmProgress(False)
            With _Progress
                .InfoText = "Setze Werte zurück... Bitte warten..."
                .Title = Applikation.Version.AppTitle
                .MinValue = 0
                ' The row count is the progress maximum, so the bar tracks deleted rows if
                ' DeleteRows advances it.
                .MaxValue = lngAnz
                .Value = 0
                .Increment = 1
                .AllowCancel = True
                .Show(Applikation.System.MainWindow)
            End With
        End If

        ' Empty criterion, so the whole table is targeted. The window is handed in so the delete
        ' can report progress and cancellation through it.
        Applikation.NetObjects.Access.DeleteRows(Applikation.Database.OLEDBConnection,
                                                 "tblDatenRegionen",
                                                 "",
                                                 1000,
                                                 Applikation.Database.CommandTimeOut,
                                                 Applikation.Database.OLEDBTransaction,
                                                 _Progress,
                                                 False, True, False)


        ' Closes the window whether or not one was opened, since the null-conditional calls do
        ' nothing on Nothing.
        _Progress?.CloseProgress()
        _Progress?.Dispose()

        _Progress = Nothing


        Return True
    End Function

    ''' <summary>
    ''' Returns True when the work is done, when nothing is pending, when another run is already
    ''' active, or when the run is stopped by the limit or the user. It returns False on a failed
    ''' query or statement, and also on the early exits after a logged error, where Exit Function
    ''' leaves the default False. Exceptions are wrapped and rethrown.
    ''' </summary>
    Public Function CalculateDatenRegionen() As Boolean
        Dim Shape As Shapefile = Nothing
        Dim Feature As FeatureSet = Nothing

        Dim Result As DataSet
        Dim SQL As String = ""
        Dim strSQL As StringBuilder
        Dim strSQLDelete As StringBuilder

        Dim CurrX As Double
        Dim CurrY As Double

        Dim NewGUID As String = ""
        Dim CurrDaten As String = ""

        Dim poly As Polygon
        Dim MPoly As MultiPolygon
        Dim Projection As clsCoordinateSystem = Nothing

        Dim dblEntfernung As Double = 0
        Dim dblEntfernungOhneToleranz As Double = 0

        Dim ListData As List(Of Data)
        Dim Found As List(Of IFeature)
        Dim lngAnzahl As Integer = 0
        Dim lngCalcAnz As Integer = 0
        Dim Tolerance As clsEnums.eToleranz = clsEnums.eToleranz.genau_bis_100_m
        Dim DatenData As Data

        Dim ID_DatenRegion As Integer = 0

        Dim lngIndex As Integer

        Dim AnzDatenRegionenToleranz As Boolean = False

        Dim strType As String = ""

        ' Records whether this call took the busy flag. Finally uses it so that a call turned away
        ' as busy does not reset the flag or close the active run's window.
        Dim blnOwnsRun As Boolean = False
        ' Per record: whether its old rows have already been deleted in the Oracle/MySQL path, so
        ' the delete runs once before the first insert.
        Dim blnDeleted As Boolean = False

        Try
            If Me.Applikation Is Nothing Then
                RaiseEvent LogError("Das Application Objekt ist nicht vorhanden.")
                Exit Function
            End If

            If Me.Applikation.Database.OLEDBConnection Is Nothing Then
                RaiseEvent LogError("Die Ziel-Datenbank nicht gesetzt.")
                Exit Function
            End If

            ' Only these three systems have SQL paths below. Any other DBMS stops before anything
            ' is read.
            Select Case Me.Applikation.Database.DBMS
                Case Enums.eDBMS.eAccess, Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
                Case Else
                    RaiseEvent LogError("Das DBMS wird nicht unterstützt.")
                    Exit Function
            End Select

            ' A record is pending for shape-file mode when none of its tblDatenRegionen rows has
            ' Bundesland NULL. For Bundesland mode it is pending when none of its rows has a
            ' non-NULL Bundesland. The two modes therefore track completion independently.
            Select Case Me.Modus
                Case eModus.ShapeFile
                    If Not System.IO.File.Exists(Me.ShapeFile) Then
                        RaiseEvent LogError("Die angegebene Shape-Datei ist nicht vorhanden.")
                        Exit Function
                    End If

                    lngAnzahl = Me.Applikation.NetObjects.Access.DCount(Me.Applikation.Database.OLEDBConnection,
                                                                        "*",
                                                                        "tblDaten",
                                                                        "NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE Bundesland IS NULL)",
                                                                        Me.Applikation.Database.CommandTimeOut,
                                                                        Me.Applikation.Database.OLEDBTransaction, True)

                    strType = "Shape-Datei: "
                Case Else
                    lngAnzahl = Me.Applikation.NetObjects.Access.DCount(Me.Applikation.Database.OLEDBConnection,
                                                                        "*",
                                                                        "tblDaten",
                                                                        "NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE NOT Bundesland IS NULL)",
                                                                        Me.Applikation.Database.CommandTimeOut,
                                                                        Me.Applikation.Database.OLEDBTransaction, True)

                    strType = "Bundesländer: "
            End Select



            ' Returns before the busy flag is taken, so an empty workload never blocks a later
            ' run.
            If lngAnzahl = 0 Then
                RaiseEvent LogAction(strType & "Es sind keine Datensätze für die Berechnung vorhanden.")
                Return True
            End If

            RaiseEvent LogAction(strType & "Datensätze für die Berechnung: " & FormatTausendertrennzeichen(lngAnzahl))

            ' Only one run may work at a time. A second call that arrives while one is running
            ' returns True at once and does no work.
            SyncLock _DatenRegionData
                If _IsBusy Then
                    Return True
                Else
                    _IsBusy = True
                    blnOwnsRun = True
                End If
            End SyncLock

            ' The cache is rebuilt for every run, so results from an earlier shape file or mode
            ' are never reused.
            _DatenRegionData.Clear()

            ' Checked once per run. Every INSERT below adds the EntfernungToleranz column and
            ' value only when the column exists, so buffered Access value tuples and their column
            ' list always match.
            AnzDatenRegionenToleranz = Me.Applikation.NetObjects.Access.ExistField(Me.Applikation.Database.OLEDBConnection,
                                                                                   "tblDatenRegionen",
                                                                                   "EntfernungToleranz",
                                                                                   Me.Applikation.Database.OLEDBTransaction)

            Select Case Me.Modus
                Case eModus.ShapeFile
                    Shape = Standard.GIS.clsFunctions.OpenShapeFile(Me.ShapeFile)
                    If Shape Is Nothing Then
                        RaiseEvent LogError(strType & "Die angegebene Shape-Datei konnte nicht geöffnet werden.")
                        Exit Function
                    Else
                        ' Unspecified, Point, Line and MultiPoint files are rejected. Any other
                        ' type gets through here. Later only Polygon and MultiPolygon geometries
                        ' produce hits.
                        Select Case Shape.FeatureType
                            Case FeatureType.Unspecified, FeatureType.Point, FeatureType.Line, FeatureType.MultiPoint
                                RaiseEvent LogError(strType & "Die angegebene Shape-Datei besitzt keinen gültigen Geometrietyp (Polygon).")
                                Exit Function
                        End Select

                        If Not Shape.DataTable.Columns.Contains(ShapeField) Then
                            RaiseEvent LogError(strType & "Das angegebene Shape-Feld ist nicht vorhanden.")
                            Exit Function
                        End If
                    End If

                    ' Works on a copy, so the shape file can be closed right away and the copy can
                    ' be reprojected in place.
                    Feature = Me.Applikation.NetObjects.GISFunctions.CopyFeatureSet(Shape)

                    If Feature Is Nothing Then
                        RaiseEvent LogError(strType & "Die angegebene Shape-Datei konnte nicht geöffnet werden.")
                        Exit Function
                    Else
                        Shape.Close()
                        Shape = Nothing

                        Projection = New clsCoordinateSystem
                        ' The coordinate system is read from the .prj file that belongs to the
                        ' shape file path. An EPSG of 0 means no usable system was recognised.
                        Projection.FromESRIPRJFile(Me.ShapeFile)

                        If Projection.EPSG = 0 Then
                            RaiseEvent LogError(strType & "Die angegebene Shape-Datei besitzt kein gültiges Referenzsystem.")
                            Exit Function
                        Else
                            ' All distances are measured in the EPSG 31468 system. A file already
                            ' in that system is used as it is, and any other file is reprojected
                            ' first.
                            If Not Projection.EPSG = 31468 Then
                                If Me.Applikation.NetObjects.Projection.ProjectFeatureSet(Feature, Projection.PROJ4String, Proj4_31468) = False Then
                                    RaiseEvent LogError(strType & "Die angegebene Shape-Datei konnte nicht projiziert werden.")
                                    Exit Function
                                End If
                            End If

                            ' Refreshes the bounding extent after reprojection, so the later box
                            ' Select works on the projected coordinates.
                            Feature.UpdateExtent()
                        End If
                    End If

                Case Else
                    ' The Bundesland features are projected from EPSG 4326 to 31468 so they match
                    ' the projected record points. If projection fails, the function exits without
                    ' logging and returns False.
                    Feature = Me.Applikation.NetObjects.Bundesland.Bundeslaender
                    If Feature Is Nothing Then
                        RaiseEvent LogError(strType & "Die Bundesländer konnten nicht initialisiert werden.")
                        Exit Function
                    Else
                        If Not Me.Applikation.NetObjects.Projection.ProjectFeatureSet(Feature, 4326, 31468) Then Exit Function
                        Feature.UpdateExtent()
                    End If
            End Select


            ' The progress maximum is the pending count taken before the run. PerformStep is
            ' called once per record.
            If Me.IsShowProgress = True Then
                _Progress = New Standard.Components.Forms.frmProgress(False)
                With _Progress
                    .InfoText = "Berechne Daten-Regionen... Bitte warten..."
                    .Title = Me.Applikation.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = lngAnzahl
                    .Value = 0
                    .Increment = 1
                    .AllowCancel = True
                    .Show(Me.Applikation.System.MainWindow)
                End With
            End If

            ' Buffers reused across batches. For Access they collect GUIDs for one DELETE and
            ' value tuples for one multi-row INSERT. For Oracle/MySQL they hold a single statement
            ' at a time.
            strSQL = New StringBuilder
            strSQLDelete = New StringBuilder

            ' Each pass reads one batch of pending records and writes their results. Records
            ' written in one pass drop out of the next pass's query, so the loop ends through the
            ' empty-batch Return, a limit, a cancel, an error, or CancelRequested.
            Do

                If Me.CancelRequested Then Exit Do


                ' The batch size depends on the database: 1000 rows for Oracle (ROWNUM < 1001) and
                ' MySQL (LIMIT 1000), and 5000 for Access (TOP). The filter matches the pending
                ' condition of the current mode.
                Select Case Me.Modus
                    Case eModus.ShapeFile
                        Select Case Me.Applikation.Database.DBMS
                            Case Enums.eDBMS.eOracle
                                SQL = "SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE Bundesland IS NULL) AND ROWNUM < 1001"
                            Case Enums.eDBMS.eMySQL
                                SQL = "SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE Bundesland IS NULL) LIMIT 1000"
                            Case Else
                                SQL = "SELECT TOP (5000) tblDaten.GUID_Daten AS GUID_Daten, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE Bundesland IS NULL)"
                        End Select
                    Case Else
                        Select Case Me.Applikation.Database.DBMS
                            Case Enums.eDBMS.eOracle
                                SQL = "SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE NOT Bundesland IS NULL) AND ROWNUM < 1001"
                            Case Enums.eDBMS.eMySQL
                                SQL = "SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE NOT Bundesland IS NULL) LIMIT 1000"
                            Case Else
                                SQL = "SELECT TOP (5000) tblDaten.GUID_Daten AS GUID_Daten, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE NOT Bundesland IS NULL)"
                        End Select
                End Select

                ' The highest existing ID is read again at the start of every batch, because the
                ' previous batch inserted rows. New IDs are handed out by counting up from this
                ' value.
                ID_DatenRegion = CType(Me.Applikation.NetObjects.Access.DMax(Me.Applikation.Database.OLEDBConnection,
                                                                                            "ID_DatenRegion",
                                                                                            "tblDatenRegionen",
                                                                                            "",
                                                                                            Me.Applikation.Database.CommandTimeOut,
                                                                                            Me.Applikation.Database.OLEDBTransaction, True), Integer)


                lngIndex = 0

                strSQL.Clear()
                strSQLDelete.Clear()

                Result = Me.Applikation.NetObjects.Access.GetDataSet(Me.Applikation.Database.OLEDBConnection,
                                                                     SQL,
                                                                     Me.Applikation.Database.CommandTimeOut,
                                                                     False,
                                                                     Me.Applikation.Database.OLEDBTransaction, True, 0)

                If Result Is Nothing Then Return False

                ' An empty batch means every record of this mode now has rows, so the run ends
                ' here.
                If Result.Tables(0).Rows.Count = 0 Then
                    RaiseEvent LogAction(strType & "Bearbeitung abgeschlossen")

                    Return True
                End If

                For Each DatenRow As DataRow In Result.Tables(0).Rows

                    ' The progress window's cancel button is handled per record and needs a
                    ' confirmation. Answering No resets the flag and goes on.
                    If _Progress IsNot Nothing Then
                        If _Progress.IsCancelClicked Then
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Me.Applikation.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                _Progress.CloseProgress()

                                Return True
                            Else
                                _Progress.IsCancelClicked = False
                            End If
                        End If
                    End If

                    ' The WGS84 coordinates are read with CDbl_DE. NZ is given 0 as the substitute
                    ' value.
                    CurrX = CDbl_DE(NZ(DatenRow("xWGS84"), 0))
                    CurrY = CDbl_DE(NZ(DatenRow("yWGS84"), 0))
                    ' ID_Toleranz is used directly as an eToleranz value, and it decides how much
                    ' is subtracted from each distance below.
                    Tolerance = CInt(NZ(DatenRow("ID_Toleranz"), 0))

                    NewGUID = NZ(DatenRow("GUID_Daten"), "").ToString

                    ' The key is built before projection from the raw values, so two records with
                    ' the same coordinates and tolerance class share one computation.
                    CurrDaten = CurrX & "-" & CurrY & "-" & Tolerance

                    ' Counts every record taken up in this run, across batches. It is compared
                    ' with MaxCalcItems right after.
                    lngCalcAnz += 1

                    ' Example: with MaxCalcItems 500, record 501 ends the run with True before its
                    ' regions are worked out.
                    If Me.MaxCalcItems > 0 AndAlso lngCalcAnz > MaxCalcItems Then
                        RaiseEvent LogAction(strType & "Bearbeitung abgebrochen (" & MaxCalcItems & " Elemente berechnet)")

                        Return True
                    End If

                    ListData = Nothing

                    ' On a cache hit the projection and the search are skipped. The cached list is
                    ' still written again under this record's own GUID.
                    If _DatenRegionData.ContainsKey(CurrDaten) Then
                        ListData = _DatenRegionData(CurrDaten)
                    End If

                    If ListData Is Nothing Then
                        ' The point is projected from EPSG 4326 to 31468 before measuring. If
                        ' projection fails, an empty list is used, so no search runs and the
                        ' record only gets the fallback row below.
                        If Me.Applikation.NetObjects.Projection.ProjectPoint(CurrX, CurrY, 4326, 31468) = False Then
                            ListData = New List(Of Data)
                        End If
                    End If

                    If ListData Is Nothing Then
                        'Berechnung durchführen
                        ListData = New List(Of Data)

                        ' Search box around the point, widened by 11100 beyond MaxDistance.
                        ' Example: point at (4500000, 5400000) with MaxDistance 100000 gives the
                        ' box 4388900..4611100 by 5288900..5511100. Box hits are only candidates,
                        ' and the exact distance test follows.
                        If Me.MaxDistance = 0 Then
                            Found = Feature.Select(New Extent(CurrX - 11100, CurrY - 11100, CurrX + 11100, CurrY + 11100))
                        Else
                            Found = Feature.Select(New Extent(CurrX - Me.MaxDistance - 11100, CurrY - Me.MaxDistance - 11100, CurrX + Me.MaxDistance + 11100, CurrY + Me.MaxDistance + 11100))
                        End If

                        For Each element As IFeature In Found
                            If TypeOf element.Geometry Is Polygon Then
                                poly = CType(element.Geometry, Polygon)

                                ' The distance from a polygon to a point inside it is 0.
                                dblEntfernung = poly.Distance(Me.Applikation.NetObjects.CreatePoint(CurrX, CurrY))

                                dblEntfernungOhneToleranz = dblEntfernung

                                ' Subtracts an allowance from the distance that depends on the
                                ' record's positional accuracy class. Unknown classes are treated
                                ' like the 100 m class. Example: a distance of 800 with
                                ' genau_100_bis_500_m gives 800 - 500 = 300.
                                Select Case Tolerance
                                    Case clsEnums.eToleranz.genau_bis_100_m
                                        dblEntfernungOhneToleranz = dblEntfernung - 100
                                    Case clsEnums.eToleranz.genau_100_bis_500_m
                                        dblEntfernungOhneToleranz = dblEntfernung - 500
                                    Case clsEnums.eToleranz.genau_500_bis_1000_m
                                        dblEntfernungOhneToleranz = dblEntfernung - 1000
                                    Case clsEnums.eToleranz.Raster_16tel_Quadrant
                                        dblEntfernungOhneToleranz = dblEntfernung - 687.5
                                    Case clsEnums.eToleranz.Raster_4tel_Quadrant
                                        dblEntfernungOhneToleranz = dblEntfernung - 1375
                                    Case clsEnums.eToleranz.Raster_Quadrant
                                        dblEntfernungOhneToleranz = dblEntfernung - 2750
                                    Case clsEnums.eToleranz.Raster_MTB
                                        dblEntfernungOhneToleranz = dblEntfernung - 5500
                                    Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau
                                        dblEntfernungOhneToleranz = dblEntfernung - 2750
                                    Case clsEnums.eToleranz.ungenau
                                        dblEntfernungOhneToleranz = dblEntfernung - 5500
                                    Case Else
                                        dblEntfernungOhneToleranz = dblEntfernung - 100
                                End Select

                                If dblEntfernung < 0 Then dblEntfernung = 0

                                ' A point within the tolerance of the polygon counts as distance
                                ' 0. Example: 80 with genau_bis_100_m gives -20, which becomes 0.
                                If dblEntfernungOhneToleranz < 0 Then dblEntfernungOhneToleranz = 0

                                ' The reduced value is never above the raw one, so in practice the
                                ' reduced distance decides. Example: MaxDistance 100000, raw
                                ' 100400, Raster_Quadrant gives 97650, so the polygon is kept.
                                If dblEntfernungOhneToleranz <= Me.MaxDistance Or dblEntfernung <= Me.MaxDistance Then
                                    Select Case Me.Modus
                                        Case eModus.ShapeFile
                                            DatenData = New Data
                                            DatenData.Entfernung = dblEntfernung
                                            DatenData.EntfernungToleranz = dblEntfernungOhneToleranz
                                            ' Shape-file hits carry the region name from
                                            ' ShapeField and the marker -1 for Bundesland.
                                            DatenData.Region = NZ(element.DataRow.Item(ShapeField), "")
                                            DatenData.Bundesland = -1
                                            ListData.Add(DatenData)

                                        Case Else
                                            DatenData = New Data
                                            DatenData.Entfernung = dblEntfernung
                                            DatenData.EntfernungToleranz = dblEntfernungOhneToleranz
                                            DatenData.Region = ""
                                            ' Bundesland hits take their number from the feature's
                                            ' Bundesland column and leave Region empty.
                                            DatenData.Bundesland = CInt(NZ(element.DataRow.Item("Bundesland"), ""))
                                            ListData.Add(DatenData)
                                    End Select
                                End If

                            End If

                            ' Handled the same way as a single polygon: the same tolerance table,
                            ' clamping and MaxDistance test, and the same fields per mode.
                            If TypeOf element.Geometry Is MultiPolygon Then
                                MPoly = CType(element.Geometry, MultiPolygon)

                                dblEntfernung = MPoly.Distance(Me.Applikation.NetObjects.CreatePoint(CurrX, CurrY))
                                dblEntfernungOhneToleranz = dblEntfernung

                                Select Case Tolerance
                                    Case clsEnums.eToleranz.genau_bis_100_m
                                        dblEntfernungOhneToleranz = dblEntfernung - 100
                                    Case clsEnums.eToleranz.genau_100_bis_500_m
                                        dblEntfernungOhneToleranz = dblEntfernung - 500
                                    Case clsEnums.eToleranz.genau_500_bis_1000_m
                                        dblEntfernungOhneToleranz = dblEntfernung - 1000
                                    Case clsEnums.eToleranz.Raster_16tel_Quadrant
                                        dblEntfernungOhneToleranz = dblEntfernung - 687.5
                                    Case clsEnums.eToleranz.Raster_4tel_Quadrant
                                        dblEntfernungOhneToleranz = dblEntfernung - 1375
                                    Case clsEnums.eToleranz.Raster_Quadrant
                                        dblEntfernungOhneToleranz = dblEntfernung - 2750
                                    Case clsEnums.eToleranz.Raster_MTB
                                        dblEntfernungOhneToleranz = dblEntfernung - 5500
                                    Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau
                                        dblEntfernungOhneToleranz = dblEntfernung - 2750
                                    Case clsEnums.eToleranz.ungenau
                                        dblEntfernungOhneToleranz = dblEntfernung - 5500
                                    Case Else
                                        dblEntfernungOhneToleranz = dblEntfernung - 100
                                End Select

                                If dblEntfernung < 0 Then dblEntfernung = 0

                                If dblEntfernungOhneToleranz < 0 Then dblEntfernungOhneToleranz = 0

                                If dblEntfernungOhneToleranz <= Me.MaxDistance Or dblEntfernung <= Me.MaxDistance Then
                                    Select Case Me.Modus
                                        Case eModus.ShapeFile
                                            DatenData = New Data
                                            DatenData.Entfernung = dblEntfernung
                                            DatenData.EntfernungToleranz = dblEntfernungOhneToleranz
                                            DatenData.Region = NZ(element.DataRow.Item(ShapeField), "")
                                            DatenData.Bundesland = -1
                                            ListData.Add(DatenData)

                                        Case Else
                                            DatenData = New Data
                                            DatenData.Entfernung = dblEntfernung
                                            DatenData.EntfernungToleranz = dblEntfernungOhneToleranz
                                            DatenData.Region = ""
                                            DatenData.Bundesland = CInt(NZ(element.DataRow.Item("Bundesland"), ""))
                                            ListData.Add(DatenData)
                                    End Select
                                End If

                            End If

                        Next
                    End If

                    If ListData Is Nothing Then ListData = New List(Of Data)

                    ' A record with no region in range still gets one row with distance 0 and no
                    ' region, marked -1 in shape-file mode or 0 in Bundesland mode. Because of
                    ' this row the record counts as done and is not selected again in the next
                    ' batch.
                    If ListData.Count = 0 Then
                        Select Case Me.Modus
                            Case eModus.ShapeFile
                                DatenData = New Data
                                DatenData.Entfernung = 0
                                DatenData.EntfernungToleranz = 0
                                DatenData.Region = ""
                                DatenData.Bundesland = -1
                                ListData.Add(DatenData)
                            Case Else
                                DatenData = New Data
                                DatenData.Entfernung = 0
                                DatenData.EntfernungToleranz = 0
                                DatenData.Region = ""
                                DatenData.Bundesland = 0
                                ListData.Add(DatenData)
                        End Select
                    End If

                    ' The first result for a key is kept, including fallback lists, so the same
                    ' coordinates are never searched twice in one run.
                    If Not _DatenRegionData.ContainsKey(CurrDaten) Then
                        _DatenRegionData.Add(CurrDaten, ListData)
                    End If

                    ' Reset per record, so each GUID gets its own delete in the Oracle/MySQL path.
                    blnDeleted = False
                    For Each Datenwert As Data In ListData
                        lngIndex += 1
                        ' Each stored row gets the next ID after the batch's starting maximum.
                        ' Example: a maximum of 120 and a record with three hits give IDs 121, 122
                        ' and 123.
                        ID_DatenRegion += 1

                        Select Case Me.Applikation.Database.DBMS
                            Case Enums.eDBMS.eAccess
                                ' Access buffers the work. The GUID is added once per hit, so a
                                ' GUID can appear several times in the later IN list, which
                                ' deletes the same rows. A
                                ' "(ID,GUID,distance,[tolerance],region,bundesland)" tuple is also
                                ' added for each hit.
                                If strSQLDelete.Length > 0 Then strSQLDelete.Append(",")
                                strSQLDelete.Append(Standard.Components.clsGlobalFunctions.FormatGUID(NewGUID, Me.Applikation.Database.OLEDBConnection, ",", True))

                                If strSQL.Length > 0 Then strSQL.Append(",")
                                strSQL.Append("(" & ID_DatenRegion & "," &
                                                  Standard.Components.clsGlobalFunctions.FormatGUID(NewGUID, Me.Applikation.Database.OLEDBConnection, ",", True) & "," &
                                                  Datenwert.Entfernung & ",")
                                If AnzDatenRegionenToleranz = True Then
                                    strSQL.Append(Datenwert.EntfernungToleranz & ",")
                                End If
                                strSQL.Append("" &
                                  FormatValue(Datenwert.Region, True) & "," &
                                  FormatValue(Datenwert.Bundesland, False, True, "-1") & ")")

                            ' Oracle and MySQL write each hit right away with its own INSERT
                            ' statement.
                            Case Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
                                strSQLDelete.Clear()

                                Select Case Me.Modus
                                    Case eModus.ShapeFile
                                        strSQLDelete.Append("DELETE FROM tblDatenRegionen WHERE GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(NewGUID, Me.Applikation.Database.OLEDBConnection, ",", True) & " AND Bundesland IS NULL")
                                    Case Else
                                        strSQLDelete.Append("DELETE FROM tblDatenRegionen WHERE GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(NewGUID, Me.Applikation.Database.OLEDBConnection, ",", True) & " AND NOT Bundesland IS NULL")
                                End Select

                                ' Deletes this record's existing rows of the current mode before
                                ' its first insert. Rows of the other mode are left alone. A
                                ' negative result is treated as failure. A count of 0 is fine,
                                ' since a new record has nothing to delete.
                                If Not blnDeleted AndAlso Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                            strSQLDelete.ToString,
                                                                            Me.Applikation.Database.CommandTimeOut,
                                                                            Me.Applikation.Database.OLEDBTransaction, True) < 0 Then
                                    Return False
                                End If
                                blnDeleted = True

                                strSQL.Clear()
                                strSQL.Append("INSERT INTO tblDatenRegionen (ID_DatenRegion,GUID_Daten,Entfernung,")
                                If AnzDatenRegionenToleranz = True Then
                                    strSQL.Append("EntfernungToleranz,")
                                End If
                                strSQL.Append("Region,Bundesland) VALUES (")
                                strSQL.Append(ID_DatenRegion & "," &
                                                  Standard.Components.clsGlobalFunctions.FormatGUID(NewGUID, Me.Applikation.Database.OLEDBConnection, ",", True) & "," &
                                                  Datenwert.Entfernung & ",")
                                If AnzDatenRegionenToleranz = True Then
                                    strSQL.Append(Datenwert.EntfernungToleranz & ",")
                                End If
                                strSQL.Append("" &
                                  FormatValue(Datenwert.Region, True) & "," &
                                  FormatValue(Datenwert.Bundesland, False, True, "-1") & ")")

                                ' Each single-row INSERT must affect at least one row, or the run
                                ' ends with False.
                                If Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                                                                strSQL.ToString,
                                                                                                                Me.Applikation.Database.CommandTimeOut,
                                                                                                                Me.Applikation.Database.OLEDBTransaction, True) < 1 Then
                                    Return False
                                End If

                        End Select

                    Next
                    ' After each record, Access flushes its buffers when either one passes
                    ' MaxQueryLength. The check comes after a record is complete, so a flush never
                    ' splits one record's rows.
                    Select Case Me.Applikation.Database.DBMS
                        Case Enums.eDBMS.eAccess
                            If strSQL.Length > Me.Applikation.Database.MaxQueryLength Or strSQLDelete.Length > Me.Applikation.Database.MaxQueryLength Then
                                Select Case Me.Modus
                                    Case eModus.ShapeFile
                                        ' The DELETE runs before the INSERT. Rows already in the
                                        ' table for these GUIDs in this mode are replaced, not
                                        ' duplicated.
                                        SQL = "DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (" & strSQLDelete.ToString & ") AND Bundesland IS NULL"
                                    Case Else
                                        SQL = "DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (" & strSQLDelete.ToString & ") AND NOT Bundesland IS NULL"
                                End Select

                                strSQLDelete.Clear()

                                If Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                                                                SQL,
                                                                                                                Me.Applikation.Database.CommandTimeOut,
                                                                                                                Me.Applikation.Database.OLEDBTransaction, True) < 0 Then
                                    Return False
                                End If

                                ' One multi-row INSERT built from the buffered tuples. Its column
                                ' list follows the same EntfernungToleranz check as the tuples.
                                SQL = "INSERT INTO tblDatenRegionen (ID_DatenRegion,GUID_Daten,Entfernung,"
                                If AnzDatenRegionenToleranz = True Then
                                    SQL &= "EntfernungToleranz,"
                                End If
                                SQL &= "Region,Bundesland) VALUES "
                                SQL &= strSQL.ToString

                                strSQL.Clear()

                                If Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                                           SQL,
                                                                                           Me.Applikation.Database.CommandTimeOut,
                                                                                           Me.Applikation.Database.OLEDBTransaction, True) < 1 Then
                                    Return False
                                End If
                            End If

                    End Select

                    ' Advances once per source record, not once per stored row.
                    If _Progress IsNot Nothing Then _Progress.PerformStep()
                Next

                ' Writes the Access buffers at the end of every batch. The next batch's SELECT
                ' then sees these GUIDs as done, and they are not fetched again.
                Select Case Me.Applikation.Database.DBMS
                    Case Enums.eDBMS.eAccess
                        If strSQLDelete.Length > 0 Then
                            Select Case Me.Modus
                                Case eModus.ShapeFile
                                    SQL = "DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (" & strSQLDelete.ToString & ") AND Bundesland IS NULL"
                                Case Else
                                    SQL = "DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (" & strSQLDelete.ToString & ") AND NOT Bundesland IS NULL"
                            End Select

                            strSQLDelete.Clear()

                            Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                                                                SQL,
                                                                                                                Me.Applikation.Database.CommandTimeOut,
                                                                                                                Me.Applikation.Database.OLEDBTransaction, True)
                        End If

                        If strSQL.Length > 0 Then
                            SQL = "INSERT INTO tblDatenRegionen (ID_DatenRegion,GUID_Daten,Entfernung,"
                            If AnzDatenRegionenToleranz = True Then
                                SQL &= "EntfernungToleranz,"
                            End If
                            SQL &= "Region,Bundesland) VALUES "
                            SQL &= strSQL.ToString

                            strSQL.Clear()

                            If Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                                                                SQL,
                                                                                                                Me.Applikation.Database.CommandTimeOut,
                                                                                                                Me.Applikation.Database.OLEDBTransaction, True) < 1 Then
                                Return False
                            End If
                        End If
                End Select

                ' Counts the records still pending in this mode after the batch and logs the count
                ' if it is above 0.
                Select Case Me.Modus
                    Case eModus.ShapeFile
                        Dim lngAnz As Integer = Me.Applikation.NetObjects.Access.DCount(Me.Applikation.Database.OLEDBConnection,
                                                                            "*",
                                                                            "tblDaten",
                                                                            "NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE Bundesland IS NULL)",
                                                                            Me.Applikation.Database.CommandTimeOut,
                                                                            Me.Applikation.Database.OLEDBTransaction, True)

                        If lngAnz > 0 Then
                            RaiseEvent LogAction(strType & "Datensätze für die Berechnung: " & FormatTausendertrennzeichen(lngAnz))
                        End If

                    Case Else
                        Dim lngAnz As Integer = Me.Applikation.NetObjects.Access.DCount(Me.Applikation.Database.OLEDBConnection,
                                                                            "*",
                                                                            "tblDaten",
                                                                            "NOT GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDatenRegionen WHERE NOT Bundesland IS NULL)",
                                                                            Me.Applikation.Database.CommandTimeOut,
                                                                            Me.Applikation.Database.OLEDBTransaction, True)

                        If lngAnz > 0 Then
                            RaiseEvent LogAction(strType & "Datensätze für die Berechnung: " & FormatTausendertrennzeichen(lngAnz))
                        End If
                End Select

            Loop

            ' Writes anything still in the Access buffers when the loop is left through
            ' CancelRequested.
            Select Case Me.Applikation.Database.DBMS
                Case Enums.eDBMS.eAccess
                    If strSQLDelete.Length > 0 Then
                        Select Case Me.Modus
                            Case eModus.ShapeFile
                                SQL = "DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (" & strSQLDelete.ToString & ") AND Bundesland IS NULL"
                            Case Else
                                SQL = "DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (" & strSQLDelete.ToString & ") AND NOT Bundesland IS NULL"
                        End Select

                        strSQLDelete.Clear()

                        If Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                                                                SQL,
                                                                                                                Me.Applikation.Database.CommandTimeOut,
                                                                                                                Me.Applikation.Database.OLEDBTransaction, True) < 0 Then
                            Return False
                        End If
                    End If

                    If strSQL.Length > 0 Then
                        SQL = "INSERT INTO tblDatenRegionen (ID_DatenRegion,GUID_Daten,Entfernung,"
                        If AnzDatenRegionenToleranz = True Then
                            SQL &= "EntfernungToleranz,"
                        End If
                        SQL &= "Region,Bundesland) VALUES "
                        SQL &= strSQL.ToString

                        If Me.Applikation.NetObjects.Access.Execute(Me.Applikation.Database.OLEDBConnection,
                                                                                                                SQL,
                                                                                                                Me.Applikation.Database.CommandTimeOut,
                                                                                                                Me.Applikation.Database.OLEDBTransaction, True) < 1 Then
                            Return False
                        End If
                    End If
            End Select

            ' Reached only when the loop ends through CancelRequested. Every other way out returns
            ' from inside the loop.
            RaiseEvent LogAction(strType & "Bearbeitung abgeschlossen")

            Return True

        Catch ex As Exception
            ' Wraps any error with the method's name. The Finally block still runs and releases
            ' the busy flag and resources.
            Throw New Exception("CalculateDatenRegionen war nicht erfolgreich.", ex)
        Finally
            ' Runs on every exit, including the early Exit Function and Return paths. It
            ' closes an open shape file and disposes the feature set; only the call that set
            ' the busy flag closes the progress window and clears the flag.
            Shape?.Close()
            Shape = Nothing

            If blnOwnsRun Then
                _Progress?.CloseProgress()
                _Progress?.Dispose()
                _Progress = Nothing
            End If

            Feature?.Dispose()
            Feature = Nothing
            GC.Collect()

            If blnOwnsRun Then _IsBusy = False
        End Try
    End Function

#End Region 'Public Functions

End Class
