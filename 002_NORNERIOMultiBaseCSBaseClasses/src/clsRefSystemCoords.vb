' Computes projected geometries for observations (tblDaten) and places (tblGeometrie) that have
' WGS84 coordinates but no row yet in tblDatenGeometrie or tblGeometrieGeometrie for the
' configured EPSG code, and inserts those rows. DoWork is the entry point: it checks the
' connection, DBMS and target tables, prepares the progress form and then runs Work_Daten followed
' by Work_Orte. Each worker runs in passes of up to 5000 source rows. A pass projects the rows,
' inserts the results and starts the next selection, which skips the rows just written because it
' excludes GUIDs already present for this EPSG. The Count_ToWork properties supply totals for
' logging and progress. The flags CancelRequested and _IsCanceled, the Progress form and the
' DoWork_ switches are shared between DoWork and the workers.
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' Constructed with the application object, whose database connection, transaction and NetObjects
''' helpers every method uses; set EPSG, the where clauses and the DoWork_ switches before calling
''' DoWork.
''' </summary>
Public Class clsRefSystemCoords

#Region "Member"

    Private _HasGEOM_DatenGeometrie As Integer = -1
    Private _HasGEOM_GeometrieGeometrie As Integer = -1
    ''' <summary>
    ''' Set True only when the user confirms the cancel prompt inside Work_Daten or Work_Orte;
    ''' DoWork resets it at the start of a run and tests it to skip the remaining worker.
    ''' </summary>
    Private _IsCanceled As Boolean = False

#End Region 'Member

#Region "Events"

    ''' <summary>
    ''' Raised with progress text such as the count per pass and the chosen precision mode; LogError
    ''' is raised only when a single place insert in Work_Orte fails.
    ''' </summary>
    Public Event LogAction(LogText As String)
    Public Event LogError(LogError As String)

#End Region

#Region "Konstanten"

    ''' <summary>
    ''' PROJ.4 definition of WGS84 passed to the raster functions, which receive the raw WGS84
    ''' longitude and latitude taken from the source rows.
    ''' </summary>
    Private Const cPROJ4WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

#End Region 'Konstanten

#Region "Enumerations"

    ''' <summary>
    ''' Decides what the Raster_n_X/Y columns receive for grid levels finer than a record's allowed
    ''' precision: NoCoords writes NULL, LastCoords repeats the centre of the finest allowed level,
    ''' AllCoords writes the real centres of every level. It also decides whether the Raster column
    ''' holds the full or the truncated raster value.
    ''' </summary>
    Public Enum eGenauigkeitModus
        NoCoords = 1
        LastCoords = 2
        AllCoords = 3
    End Enum

#End Region 'Enumerations

#Region "Properties"


    ''' <summary>
    ''' External stop flag, checked at the start of every pass of the worker loops and after each
    ''' worker in DoWork; it does not interrupt a pass already running.
    ''' </summary>
    Public Property CancelRequested As Boolean = False
    ''' <summary>
    ''' Target coordinate system; source coordinates are read as EPSG 4326 and projected to this
    ''' code, and DoWork does nothing when it is 0.
    ''' </summary>
    Public Property EPSG As Integer = 4326
    Public Property GenauigkeitModus_Beobachtungen As eGenauigkeitModus = eGenauigkeitModus.NoCoords
    ''' <summary>
    ''' Appended in parentheses with AND to the queries of Count_ToWork_Daten and to every selection
    ''' in Work_Daten; an empty or blank value adds no filter.
    ''' </summary>
    Public Property WhereClause_Beobachtungen As String = ""
    ''' <summary>
    ''' Appended in parentheses with AND to the queries of Count_ToWork_Orte; blank adds no filter.
    ''' </summary>
    Public Property WhereClause_Orte As String = ""
    ''' <summary>
    ''' Progress form supplied by the caller; if it is Nothing and ShowProgress is True, DoWork
    ''' creates its own form and closes it at the end, while a supplied form is left open.
    ''' </summary>
    Public Property Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
    Public Property Application As clsApplication
    ''' <summary>
    ''' Switches for the two workers; DoWork and the count properties turn them off for good when
    ''' the matching target table does not exist.
    ''' </summary>
    Public Property DoWork_Beobachtungen As Boolean = True
    Public Property DoWork_Orte As Boolean = True
    Public Property ShowProgress As Boolean = True

    ''' <summary>
    ''' Number of observations still lacking a tblDatenGeometrie row for EPSG: a left join on GUID
    ''' and EPSG keeps rows where the join found nothing and whose coordinates are not both zero.
    ''' For example, 1200 observations of which 200 already have a row and 50 sit at 0/0 give 950.
    ''' Every read runs a new DCount query.
    ''' </summary>
    Public ReadOnly Property Count_ToWork_Daten As Integer
        Get
            If DoWork_Beobachtungen = True Then
                ' Reading the count turns DoWork_Beobachtungen off when tblDatenGeometrie does not
                ' exist, so later reads and DoWork skip observations without another lookup.
                If Application.NetObjects.Access.ExistTable(Application.Database.OLEDBConnection, "tblDatenGeometrie", Application.Database.OLEDBTransaction, False) = False Then DoWork_Beobachtungen = False
            End If

            If DoWork_Beobachtungen = False Then Return 0

            ' Only Oracle, MySQL and SQL Server get a query; the SQL Server variant also excludes
            ' NULL coordinates explicitly.
            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
                    If Not WhereClause_Beobachtungen.Trim = "" Then
                        ' NZ turns a NULL count into 0 before CInt, so the property returns 0
                        ' rather than failing on NULL.
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten LEFT OUTER JOIN tblDatenGeometrie ON tblDaten.GUID_Daten=tblDatenGeometrie.GUID_Daten AND tblDatenGeometrie.EPSG=" & EPSG, "tblDatenGeometrie.GUID_Daten IS NULL AND (tblDaten.xWGS84 <> 0 OR tblDaten.yWGS84 <> 0) AND (" & WhereClause_Beobachtungen & ")", 300, Application.Database.OLEDBTransaction, True), 0))
                    Else
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten LEFT OUTER JOIN tblDatenGeometrie ON tblDaten.GUID_Daten=tblDatenGeometrie.GUID_Daten AND tblDatenGeometrie.EPSG=" & EPSG, "tblDatenGeometrie.GUID_Daten IS NULL AND (tblDaten.xWGS84 <> 0 OR tblDaten.yWGS84 <> 0)", 300, Application.Database.OLEDBTransaction, True), 0))
                    End If
                Case Enums.eDBMS.eSQLServer
                    If Not WhereClause_Beobachtungen.Trim = "" Then
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten LEFT OUTER JOIN tblDatenGeometrie ON tblDaten.GUID_Daten=tblDatenGeometrie.GUID_Daten AND tblDatenGeometrie.EPSG=" & EPSG, "tblDatenGeometrie.GUID_Daten IS NULL AND (tblDaten.xWGS84 <> 0 OR tblDaten.yWGS84 <> 0) AND NOT tblDaten.xWGS84 IS NULL AND NOT tblDaten.yWGS84 IS NULL AND (" & WhereClause_Beobachtungen & ")", 300, Application.Database.OLEDBTransaction, True), 0))
                    Else
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten LEFT OUTER JOIN tblDatenGeometrie ON tblDaten.GUID_Daten=tblDatenGeometrie.GUID_Daten AND tblDatenGeometrie.EPSG=" & EPSG, "tblDatenGeometrie.GUID_Daten IS NULL AND (tblDaten.xWGS84 <> 0 OR tblDaten.yWGS84 <> 0) AND NOT tblDaten.xWGS84 IS NULL AND NOT tblDaten.yWGS84 IS NULL", 300, Application.Database.OLEDBTransaction, True), 0))
                    End If
            End Select

            ' Reached for any other DBMS, such as SQL Server Compact, which therefore reports
            ' nothing to do.
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Same counting scheme for places: tblGeometrie left joined to tblGeometrieGeometrie on
    ''' GUID_Ort and EPSG, additionally restricted to Flag_Deleted=0 as in the selection of
    ''' Work_Orte; it can also switch DoWork_Orte off.
    ''' </summary>
    Public ReadOnly Property Count_ToWork_Orte As Integer
        Get
            If DoWork_Orte = True Then
                If Application.NetObjects.Access.ExistTable(Application.Database.OLEDBConnection, "tblGeometrieGeometrie", Application.Database.OLEDBTransaction, False) = False Then DoWork_Orte = False
            End If

            If DoWork_Orte = False Then Return 0

            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
                    If Not WhereClause_Orte.Trim = "" Then
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie LEFT OUTER JOIN tblGeometrieGeometrie ON tblGeometrie.GUID_Ort=tblGeometrieGeometrie.GUID_Ort AND tblGeometrieGeometrie.EPSG=" & EPSG, "tblGeometrieGeometrie.GUID_Ort IS NULL AND (tblGeometrie.xWGS84 <> 0 OR tblGeometrie.yWGS84 <> 0) AND Flag_Deleted=0 AND (" & WhereClause_Orte & ")", 300, Application.Database.OLEDBTransaction, True), 0))
                    Else
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie LEFT OUTER JOIN tblGeometrieGeometrie ON tblGeometrie.GUID_Ort=tblGeometrieGeometrie.GUID_Ort AND tblGeometrieGeometrie.EPSG=" & EPSG, "tblGeometrieGeometrie.GUID_Ort IS NULL AND (tblGeometrie.xWGS84 <> 0 OR tblGeometrie.yWGS84 <> 0) AND Flag_Deleted=0", 300, Application.Database.OLEDBTransaction, True), 0))
                    End If
                Case Enums.eDBMS.eSQLServer
                    If Not WhereClause_Orte.Trim = "" Then
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie LEFT OUTER JOIN tblGeometrieGeometrie ON tblGeometrie.GUID_Ort=tblGeometrieGeometrie.GUID_Ort AND tblGeometrieGeometrie.EPSG=" & EPSG, "tblGeometrieGeometrie.GUID_Ort IS NULL AND (tblGeometrie.xWGS84 <> 0 OR tblGeometrie.yWGS84 <> 0) AND NOT tblGeometrie.xWGS84 IS NULL AND NOT tblGeometrie.yWGS84 IS NULL AND Flag_Deleted=0 AND (" & WhereClause_Orte & ")", 300, Application.Database.OLEDBTransaction, True), 0))
                    Else
                        Return CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie LEFT OUTER JOIN tblGeometrieGeometrie ON tblGeometrie.GUID_Ort=tblGeometrieGeometrie.GUID_Ort AND tblGeometrieGeometrie.EPSG=" & EPSG, "tblGeometrieGeometrie.GUID_Ort IS NULL AND (tblGeometrie.xWGS84 <> 0 OR tblGeometrie.yWGS84 <> 0) AND NOT tblGeometrie.xWGS84 IS NULL AND NOT tblGeometrie.yWGS84 IS NULL AND Flag_Deleted=0", 300, Application.Database.OLEDBTransaction, True), 0))
                    End If
            End Select

            Return 0
        End Get
    End Property

#End Region 'Properties

#Region "Constructor"

    ''' <summary>
    ''' Stores the application object only, so EPSG starts at 4326, the mode at NoCoords and both
    ''' workers enabled.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

#End Region 'Constructor

#Region "Methods"

    ''' <summary>
    ''' Sends one multi-row INSERT built from a ready VALUES list such as (...),(...); the column
    ''' order here must match the order in which Work_Daten appends values.
    ''' </summary>
    Private Function InsertData_Daten(Values As String) As Boolean

        Dim _strSQL As New StringBuilder ' SQL-Command

        ' An empty list counts as success without touching the database, which lets Work_Daten
        ' flush unconditionally, also before the first row is collected.
        If Values.Trim = "" Then Return True

        _strSQL.Append("INSERT INTO tblDatenGeometrie (")
        _strSQL.Append("GUID_Daten, EPSG, X, Y, sFeature, RasterItem, RasterName, Raster, Raster_0_X, Raster_0_Y,")
        _strSQL.Append("Raster_1_X,Raster_1_Y,Raster_2_X,Raster_2_Y,Raster_3_X,Raster_3_Y,Raster_4_X,Raster_4_Y,Raster_5_X,Raster_5_Y")
        _strSQL.Append(") VALUES ")
        _strSQL.Append(Values)

        ' SQL-Command abschicken
        Dim lngReturn As Integer = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, _strSQL.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

        ' A negative return from Execute is the only failure signal; zero affected rows still
        ' count as success.
        If lngReturn < 0 Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Entry point. Returns False when there is no connection object or a worker fails; an
    ''' unsupported DBMS, a connection that cannot be opened, EPSG 0 and nothing to do all return
    ''' True, so True means no error rather than work done.
    ''' </summary>
    Public Function DoWork() As Boolean

        Dim blnReturn As Boolean = True
        Dim blnCreateInternProgress As Boolean = False

        ' Without a connection object nothing can be checked, so this is the only early exit that
        ' returns False.
        If Application.Database.OLEDBConnection Is Nothing Then Return False
        ' Only SQL Server, Oracle and MySQL proceed; any other DBMS returns True at once.
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
            Case Else
                Return True
        End Select

        ' One attempt to open; if the connection is still closed the run is skipped with True.
        If Not Application.Database.IsConnectionOpen Then Application.Database.OpenConnection()
        If Not Application.Database.IsConnectionOpen Then Return True

        ' EPSG 0 names no target system, so nothing is projected.
        If EPSG = 0 Then Return True

        ' Checking the target tables here disables a worker whose table is missing, so its count
        ' is 0 and it is never called.
        If DoWork_Beobachtungen = True Then
            If Application.NetObjects.Access.ExistTable(Application.Database.OLEDBConnection, "tblDatenGeometrie", Application.Database.OLEDBTransaction, False) = False Then DoWork_Beobachtungen = False
        End If
        If DoWork_Orte = True Then
            If Application.NetObjects.Access.ExistTable(Application.Database.OLEDBConnection, "tblGeometrieGeometrie", Application.Database.OLEDBTransaction, False) = False Then DoWork_Orte = False
        End If
        _IsCanceled = False

        ' Allgemein
        If Me.Count_ToWork_Daten + Me.Count_ToWork_Orte = 0 Then
            ' The counts are taken before any progress form exists; when both are 0 no form is
            ' created and the run ends.
            RaiseEvent LogAction("Keine Daten zum Berechnen vorhanden")
            Return True
        End If

        ' With ShowProgress False no form is created or reset here, but a form already set in
        ' Progress by the caller is still updated and checked for cancel by the workers.
        If Me.ShowProgress = True Then
            ' An internal form is created only when the caller gave none; blnCreateInternProgress
            ' records that this method owns it, so only that form is closed at the end.
            If Me.Progress Is Nothing Then
                Me.Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                With Me.Progress
                    .Title = Application.Version.AppTitle
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = 100
                    .Show(Application.System.MainWindow)
                End With
                blnCreateInternProgress = True
            End If
            With Me.Progress
                .Value = 0
                .MinValue = 0
                ' The maximum is the sum of both counts, but each worker later resets Value and
                ' MaxValue to its own count.
                .MaxValue = Me.Count_ToWork_Daten + Me.Count_ToWork_Orte
                .Increment = 1
                .InfoText = "Geometriedaten werden berechnet... Bitte warten..."
                .AllowCancel = True

            End With
            ' Lets the form paint before the long-running queries start.
            System.Windows.Forms.Application.DoEvents()
        End If

        If blnReturn = True Then
            ' Observations are processed first; blnReturn chains the results so a failure here
            ' skips places.
            If Me.DoWork_Beobachtungen = True AndAlso _IsCanceled = False Then
                blnReturn = blnReturn AndAlso Me.Work_Daten()
            End If
        End If
        ' When the caller requested cancel and owns the progress form, return at once and leave
        ' the form to the caller; with an internal form execution continues to the cleanup below.
        If Me.CancelRequested = True AndAlso blnCreateInternProgress = False Then Return blnReturn
        If blnReturn = True AndAlso Me.CancelRequested = False Then
            ' _IsCanceled is set when the user confirmed cancel during Work_Daten, in which case
            ' places are skipped too.
            If Me.DoWork_Orte = True AndAlso _IsCanceled = False Then
                blnReturn = blnReturn AndAlso Me.Work_Orte()
            End If
        End If
        If Me.CancelRequested = True AndAlso blnCreateInternProgress = False Then Return blnReturn

        If blnCreateInternProgress = True Then
            If Me.Progress IsNot Nothing Then Me.Progress.CloseProgress()
            ' Clearing the property lets a later DoWork call create a fresh internal form.
            Me.Progress = Nothing
        End If

        Return blnReturn

    End Function

    ''' <summary>
    ''' Processes observations in passes: selects up to 5000 rows without a geometry for EPSG inside
    ''' the valid extent, sorted by coordinates. For each row it computes the projected point, the
    ''' raster cell and up to six raster centre coordinates, and inserts them in blocks. The sort
    ''' puts identical coordinates next to each other, so projection and raster work run only when
    ''' the coordinates change and are reused otherwise.
    ''' </summary>
    Private Function Work_Daten() As Boolean

        Dim lngRastervalue As Integer
        Dim objDataSet As DataSet
        Dim strSQL As New StringBuilder ' SQL-Command
        Dim objExtent As Extent
        Dim cOriginal As NetTopologySuite.Geometries.Coordinate = Nothing
        Dim cProjected As NetTopologySuite.Geometries.Coordinate = Nothing
        ' Centres of the raster cell at levels 0 to 5: index 0 is the whole cell, index i the
        ' sub-cell addressed by the first i digits of the raster value. The array is kept across
        ' rows so duplicates reuse it.
        Dim cLastCoords(5) As NetTopologySuite.Geometries.Coordinate
        Dim c As NetTopologySuite.Geometries.Coordinate = Nothing
        Dim lngMaxValue As Integer
        Dim strBereich As String = ""
        Dim strWKT_WGS84 As String = ""
        Dim objRasterItem As clsRasterItem = Nothing
        Dim strGUID As String = ""
        Dim eModus As eGenauigkeitModus = eGenauigkeitModus.NoCoords
        Dim eToleranz_Daten As clsEnums.eToleranz
        Dim eToleranz_Ausgabe As clsEnums.eToleranz
        Dim eToleranz_Herausgabe As clsEnums.eToleranz
        Dim lngArt As Integer = 0
        Dim lngGenauigkeit As Integer
        Dim strRasterValueSubstring As String
        Dim lngCount As Integer = 0
        Dim strWhereClause As String = ""
        ' Rows per INSERT statement; it is set again from the DBMS for every row below.
        Dim lngMaxDatasets As Integer = 5
        Dim lngCountGesamt As Integer = 0

        lngMaxValue = Me.Count_ToWork_Daten
        strBereich = "Beobachtungen"
        strWhereClause = Me.WhereClause_Beobachtungen
        eModus = Me.GenauigkeitModus_Beobachtungen

        RaiseEvent LogAction(Me.EPSG.ToString & ": Daten zur Bearbeitung: Beobachtungen: " & lngMaxValue.ToString)
        Select Case eModus
            Case eGenauigkeitModus.AllCoords
                RaiseEvent LogAction(Me.EPSG.ToString & ": Genauigkeitsmodus: Alle Koordinaten berechnen")
            Case eGenauigkeitModus.NoCoords
                RaiseEvent LogAction(Me.EPSG.ToString & ": Genauigkeitsmodus: Keine Koordinaten berechnen")
            Case eGenauigkeitModus.LastCoords
                RaiseEvent LogAction(Me.EPSG.ToString & ": Genauigkeitsmodus: Letzte gültige Koordinaten verwenden")
        End Select

        ' Nothing selectable means the worker is done; the progress form is left untouched.
        If lngMaxValue = 0 Then Return True

        ' Progress
        If Me.Progress IsNot Nothing Then
            With Me.Progress
                .Value = 0
                .MinValue = 0
                .MaxValue = lngMaxValue
                .InfoText = "Geometriedaten werden berechnet (" & strBereich & ", EPSG: " & Me.EPSG & ")"
                .Refresh()
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

        ' The connection is reopened if it was closed, because the selections and inserts below
        ' run on it directly.
        If Me.Application.Database.OLEDBConnection.State <> ConnectionState.Open Then Me.Application.Database.OLEDBConnection.Open()
        ' cOriginal starts at 0/0 and remembers the last coordinates processed; rows at 0/0 are
        ' never selected, so the first row triggers a fresh computation.
        cOriginal = New NetTopologySuite.Geometries.Coordinate
        ' Each pass ends with INSERTs that drop the selected rows from the next selection. The
        ' loop ends when a selection returns no rows, on cancel, or on an error.
        Do
            If Me.CancelRequested = True Then Exit Do

            ' The extent for EPSG is fetched per pass and compared directly with the xWGS84 and
            ' yWGS84 columns, so observations outside it are not selected and get no row here.
            objExtent = Application.NetObjects.CoordSystems.GetValidExtent(Me.EPSG)

            ' The DBMS is read from the connection here rather than from
            ' Application.Database.DBMS. Each branch limits the batch to 5000 rows in its own
            ' syntax and sorts by xWGS84, yWGS84 so equal coordinates come together.
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)

                Case Enums.eDBMS.eOracle
                    strSQL.Clear()
                    strSQL.Append("SELECT * FROM ")
                    strSQL.Append("(SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, GUID_Daten AS GUID_Daten, ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, ID_Art AS ID_Art, ")
                    strSQL.Append("ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ")
                    strSQL.Append("NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDatenGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) ")
                    ' Extent bounds are formatted with the current culture and any comma is
                    ' replaced by a point so the SQL literal parses, e.g. 5,8 becomes 5.8.
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    If Not strWhereClause.Trim = "" Then strSQL.Append("AND (" & strWhereClause & ")")
                    strSQL.Append(") ")
                    strSQL.Append("WHERE ROWNUM < 5001 ORDER BY xWGS84, yWGS84")

                Case Enums.eDBMS.eMySQL
                    strSQL.Clear()
                    strSQL.Append("SELECT * FROM ")
                    strSQL.Append("(SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, GUID_Daten AS GUID_Daten, ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, ID_Art AS ID_Art, ")
                    strSQL.Append("ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ")
                    strSQL.Append("NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDatenGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) ")
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    If Not strWhereClause.Trim = "" Then strSQL.Append("AND (" & strWhereClause & ")")
                    strSQL.Append(") A ")
                    strSQL.Append("ORDER BY xWGS84, yWGS84 LIMIT 5000")

                Case Enums.eDBMS.eSQLServerCompact
                    strSQL.Clear()
                    strSQL.Append("SELECT * FROM (SELECT TOP (5000) xWGS84 AS xWGS84, yWGS84 AS yWGS84, GUID_Daten AS GUID_Daten, ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, ID_Art AS ID_Art, ")
                    strSQL.Append("ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ")
                    strSQL.Append("NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDatenGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) AND NOT xWGS84 IS NULL AND NOT yWGS84 IS NULL ")
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    If Not strWhereClause.Trim = "" Then strSQL.Append("AND (" & strWhereClause & ")")
                    strSQL.Append(") A ")
                    strSQL.Append("ORDER BY A.xWGS84, A.yWGS84")

                Case Enums.eDBMS.eSQLServer
                    strSQL.Clear()
                    strSQL.Append("SELECT * FROM (SELECT TOP 5000 xWGS84 AS xWGS84, yWGS84 AS yWGS84, GUID_Daten AS GUID_Daten, ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, ID_Art AS ID_Art, ")
                    strSQL.Append("ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ")
                    strSQL.Append("NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDatenGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) AND NOT xWGS84 IS NULL AND NOT yWGS84 IS NULL ")
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    If Not strWhereClause.Trim = "" Then strSQL.Append("AND (" & strWhereClause & ")")
                    strSQL.Append(") A ")
                    strSQL.Append("ORDER BY A.xWGS84, A.yWGS84")

                Case Else
                    Return False

            End Select

            ' A Nothing result is treated as a failure of the whole run; an empty table means
            ' every selectable observation is done.
            objDataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, 300, False, Application.Database.OLEDBTransaction, True, 0)
            If objDataSet Is Nothing Then Return False
            If objDataSet.Tables(0).Rows.Count = 0 Then
                RaiseEvent LogAction(Me.EPSG.ToString & ": Bearbeitung abgeschlossen")
                Return True
            End If

            ' Loads the target system into CoordSys before the loop, because the WKT formatting
            ' below asks CoordSys.HasDecimals.
            Application.NetObjects.CoordSys.FromEPSG(Me.EPSG)

            ' From here on strSQL is reused as the VALUES list collected for the block INSERTs.
            strSQL.Clear()
            lngCount = 0

            For Each dtrDataRow As DataRow In objDataSet.Tables(0).Rows

                ' Cancel button
                If Me.Progress IsNot Nothing Then
                    ' The prompt appears only after the form's cancel button was clicked;
                    ' declining clears the click and processing goes on with this row.
                    If Me.Progress.IsCancelClicked = True Then
                        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            System.Windows.Forms.Application.DoEvents()
                            ' Confirming returns True so the cancel is not reported as an error,
                            ' and the values collected since the last INSERT are not written;
                            ' DoWork then sees _IsCanceled and skips places.
                            _IsCanceled = True
                            Return True
                        Else
                            System.Windows.Forms.Application.DoEvents()
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                End If

                ' Rows whose two coordinates are both missing or zero are passed over and write
                ' nothing.
                If clsGlobalFunctions.NZ(dtrDataRow("xWGS84"), 0) <> 0 Or clsGlobalFunctions.NZ(dtrDataRow("yWGS84"), 0) <> 0 Then

                    strGUID = clsGlobalFunctions.NZ(dtrDataRow("GUID_Daten"), "").ToString

                    ' NZ maps NULL tolerance columns to 0 before the cast.
                    eToleranz_Daten = CType(clsGlobalFunctions.NZ(dtrDataRow("ID_Toleranz"), 0), clsEnums.eToleranz)
                    eToleranz_Herausgabe = CType(clsGlobalFunctions.NZ(dtrDataRow("ID_Herausgabegenauigkeit"), 0), clsEnums.eToleranz)
                    lngArt = CInt(clsGlobalFunctions.NZ(dtrDataRow("ID_Art"), 0))
                    ' A record without its own release precision takes the species default for the
                    ' configured Bundesland from ArtData.
                    If eToleranz_Herausgabe = 0 Then
                        eToleranz_Herausgabe = CType(Me.Application.NetObjects.ArtData.ArtDataHerausgabe(lngArt).Get_ID_Herausgabegenauigkeit(Me.Application.System.Bundesland), clsEnums.eToleranz)
                    End If
                    ' The output tolerance is the numerically larger of the record tolerance and
                    ' the release precision.
                    eToleranz_Ausgabe = CType(Me.Get_ID_Toleranz_Ausgabe(eToleranz_Daten, eToleranz_Herausgabe), clsEnums.eToleranz)

                    If strGUID.Trim = "" Then Continue For

                    ' Maps the output tolerance to how many leading raster digits may be used: 0
                    ' for map-sheet level or coarser, 1 to 3 for the quadrant levels, 4 for 500 to
                    ' 1000 m, and 5 for every other value.
                    Select Case eToleranz_Ausgabe

                        Case clsEnums.eToleranz.genau_500_bis_1000_m
                            lngGenauigkeit = 4
                        Case clsEnums.eToleranz.Raster_16tel_Quadrant
                            lngGenauigkeit = 3
                        Case clsEnums.eToleranz.Raster_4tel_Quadrant
                            lngGenauigkeit = 2
                        Case clsEnums.eToleranz.Raster_Quadrant
                            lngGenauigkeit = 1
                        Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau, clsEnums.eToleranz.Raster_MTB, clsEnums.eToleranz.ungenau
                            lngGenauigkeit = 0
                        Case Else
                            lngGenauigkeit = 5
                    End Select

                    ' Recompute only when this row's coordinates differ from the previous row;
                    ' duplicates keep cProjected, objRasterItem, lngRastervalue and cLastCoords
                    ' from the previous row.
                    If cOriginal.X <> NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(dtrDataRow("xWGS84"), 0)) Or cOriginal.Y <> NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(dtrDataRow("yWGS84"), 0)) Then
                        cOriginal.X = CDbl(clsGlobalFunctions.NZ(dtrDataRow("xWGS84"), 0))
                        cOriginal.Y = CDbl(clsGlobalFunctions.NZ(dtrDataRow("yWGS84"), 0))

                        cProjected = New NetTopologySuite.Geometries.Coordinate(CDbl(clsGlobalFunctions.NZ(dtrDataRow("xWGS84"), 0)), CDbl(clsGlobalFunctions.NZ(dtrDataRow("yWGS84"), 0)))

                        ' ProjectPoint converts the coordinate in place from 4326 to EPSG; on
                        ' failure this row gets NULL for X, Y and sFeature.
                        If Application.NetObjects.Projection.ProjectPoint(cProjected, 4326, Me.EPSG) = False Then
                            cProjected = Nothing
                        End If

                        ' LastValues
                        objRasterItem = Nothing
                        ' For EPSG 3035 the raster item comes from GetLAEA10Item, for every other
                        ' code from GetTK25Item; both take WGS84 input described by cPROJ4WGS84.
                        Select Case Me.EPSG
                            Case 3035
                                objRasterItem = Application.NetObjects.GISFunctions.GetLAEA10Item(CDbl(clsGlobalFunctions.NZ(dtrDataRow("xWGS84"), 0)), CDbl(clsGlobalFunctions.NZ(dtrDataRow("yWGS84"), 0)), cPROJ4WGS84)
                            Case Else
                                objRasterItem = Application.NetObjects.GISFunctions.GetTK25Item(CDbl(clsGlobalFunctions.NZ(dtrDataRow("xWGS84"), 0)), CDbl(clsGlobalFunctions.NZ(dtrDataRow("yWGS84"), 0)), cPROJ4WGS84)
                        End Select
                        ' Without a raster item, lngRastervalue and cLastCoords are not touched
                        ' and the raster columns are written as NULL further down.
                        If objRasterItem IsNot Nothing Then

                            ' lngRastervalue holds up to five digits, one per level below the
                            ' cell; its prefixes select the sub-cells whose centres are computed
                            ' below.
                            lngRastervalue = objRasterItem.GetRasterValue(CDbl(clsGlobalFunctions.NZ(dtrDataRow("xWGS84"), 0)), CDbl(clsGlobalFunctions.NZ(dtrDataRow("yWGS84"), 0)), cPROJ4WGS84, 5, 1)

                            ' Level 0 is the centre of the whole cell; each centre comes back in
                            ' WGS84 and is projected to EPSG, becoming Nothing when projection
                            ' fails.
                            c = objRasterItem.GetRasterCenter(0, cPROJ4WGS84)
                            cLastCoords(0) = New NetTopologySuite.Geometries.Coordinate(c.X, c.Y)
                            If Application.NetObjects.Projection.ProjectPoint(cLastCoords(0), 4326, Me.EPSG) = False Then
                                cLastCoords(0) = Nothing
                            End If
                            ' For the value 4213, i = 1 to 4 use the prefixes 4, 42, 421 and 4213;
                            ' i = 5 is skipped because the string has only four digits.
                            For i As Integer = 1 To 5
                                If lngRastervalue.ToString.Length >= i Then
                                    strRasterValueSubstring = lngRastervalue.ToString.Substring(0, i)
                                    c = objRasterItem.GetRasterCenter(CInt(strRasterValueSubstring), cPROJ4WGS84)
                                    cLastCoords(i) = New NetTopologySuite.Geometries.Coordinate(c.X, c.Y)
                                    If Application.NetObjects.Projection.ProjectPoint(cLastCoords(i), 4326, Me.EPSG) = False Then
                                        cLastCoords(i) = Nothing
                                    End If
                                End If
                            Next i

                        End If

                    End If

                    strWKT_WGS84 = ""
                    If cProjected IsNot Nothing Then
                        ' With decimals the WKT uses invariant culture and four places, e.g.
                        ' POINT(8.1234 50.5678); otherwise Format rounds to whole units, e.g.
                        ' 512345.6 becomes 512346.
                        If Me.Application.NetObjects.CoordSys.HasDecimals Then
                            strWKT_WGS84 = "POINT(" & cProjected.X.ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture) & " " & cProjected.Y.ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture) & ")"
                        Else
                            strWKT_WGS84 = "POINT(" & Format(cProjected.X, "0") & " " & Format(cProjected.Y, "0") & ")"
                        End If
                    End If

                    ' lngCount counts the rows of the current block including this one.
                    lngCount = lngCount + 1

                    ' SQL Server sends blocks of several rows, Oracle and MySQL one row per
                    ' INSERT.
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer
                            lngMaxDatasets = 5
                        Case Enums.eDBMS.eOracle
                            lngMaxDatasets = 1
                        Case Enums.eDBMS.eMySQL
                            lngMaxDatasets = 1
                    End Select

                    ' INSERT blockweise je lngMaxDatasets Datensätze
                    If lngCount >= lngMaxDatasets Then
                        ' Flushes the rows collected so far before this row is appended. With a
                        ' block size of 5 the first INSERT carries rows 1 to 4 and each later one
                        ' five rows (5 to 9, 10 to 14 and so on). With size 1 the first call gets
                        ' an empty list, and every later call carries exactly the previous row.
                        If Me.InsertData_Daten(strSQL.ToString) = False Then Return False
                        strSQL.Clear()
                        lngCount = 0
                    End If

                    ' SQL-Command for Values
                    If strSQL.ToString.Length > 0 Then strSQL.Append(",")
                    ' Builds one tuple in the column order of InsertData_Daten: GUID, EPSG, X, Y,
                    ' sFeature, raster item value and name, raster value, then six X/Y pairs, 20
                    ' values in all.
                    strSQL.Append("(")
                    ' FormatGUID renders the GUID literal in the syntax of the active DBMS.
                    strSQL.Append(clsGlobalFunctions.FormatGUID(strGUID, Application.Database.DBMS, ",", True) & ",")
                    strSQL.Append(Me.EPSG & ",")
                    If cProjected IsNot Nothing Then
                        ' Decimal commas from the current culture are replaced by points so the
                        ' numbers form valid SQL literals.
                        strSQL.Append(cProjected.X.ToString.Replace(",", ".") & ",")
                        strSQL.Append(cProjected.Y.ToString.Replace(",", ".") & ",")
                    Else
                        strSQL.Append("NULL,NULL,")
                    End If
                    ' sFeature gets the quoted WKT, or NULL when projection failed.
                    If strWKT_WGS84.Trim <> "" Then strSQL.Append("'" & strWKT_WGS84 & "',") Else strSQL.Append("NULL,")
                    If objRasterItem IsNot Nothing Then
                        ' Single quotes are doubled so the raster item value and name stay inside
                        ' their string literals.
                        strSQL.Append("'" & objRasterItem.Value.Replace("'", "''") & "',")
                        strSQL.Append("'" & objRasterItem.Name.Replace("'", "''") & "',")
                        ' AllCoords stores the full raster value; the other modes keep only its
                        ' first lngGenauigkeit digits, e.g. 4213 with precision 2 becomes 42, and
                        ' precision 0 gives an empty string.
                        Select Case eModus
                            Case eGenauigkeitModus.AllCoords
                                strSQL.Append("'" & lngRastervalue & "',")
                            Case Else
                                strSQL.Append("'" & lngRastervalue.ToString.Substring(0, lngGenauigkeit) & "',")
                        End Select
                        ' Levels up to lngGenauigkeit get their own centres or NULL. Finer levels
                        ' depend on the mode: with precision 2 and LastCoords, Raster_3 to
                        ' Raster_5 repeat the Raster_2 centre; NoCoords writes NULL there;
                        ' AllCoords writes the actual centres.
                        For i As Integer = 0 To 5
                            If i <= lngGenauigkeit Then
                                If cLastCoords(i) IsNot Nothing Then
                                    strSQL.Append(cLastCoords(i).X.ToString.Replace(",", ".") & ",")
                                    strSQL.Append(cLastCoords(i).Y.ToString.Replace(",", ".") & ",")
                                Else
                                    strSQL.Append("NULL,NULL,")
                                End If
                            Else
                                Select Case eModus
                                    Case eGenauigkeitModus.LastCoords
                                        If cLastCoords(lngGenauigkeit) IsNot Nothing Then
                                            strSQL.Append(cLastCoords(lngGenauigkeit).X.ToString.Replace(",", ".") & ",")
                                            strSQL.Append(cLastCoords(lngGenauigkeit).Y.ToString.Replace(",", ".") & ",")
                                        Else
                                            strSQL.Append("NULL,NULL,")
                                        End If
                                    Case eGenauigkeitModus.NoCoords
                                        strSQL.Append("NULL,NULL,")
                                    Case eGenauigkeitModus.AllCoords
                                        If cLastCoords(i) IsNot Nothing Then
                                            strSQL.Append(cLastCoords(i).X.ToString.Replace(",", ".") & ",")
                                            strSQL.Append(cLastCoords(i).Y.ToString.Replace(",", ".") & ",")
                                        Else
                                            strSQL.Append("NULL,NULL,")
                                        End If
                                End Select
                            End If
                        Next i
                    Else
                        ' Without a raster item the three raster text columns and all six
                        ' coordinate pairs are NULL, keeping the tuple at 20 values.
                        strSQL.Append("NULL,NULL,NULL,")
                        For i As Integer = 0 To 5
                            strSQL.Append("NULL,NULL,")
                        Next i
                    End If
                    ' Every value was appended with a trailing comma; removing the last one before
                    ' the closing parenthesis keeps the tuple valid.
                    strSQL.Remove(strSQL.Length - 1, 1)
                    strSQL.Append(")")

                End If

                ' Progress
                If Me.Progress IsNot Nothing Then Me.Progress.PerformStep()

            Next

            ' Flushes the last partial block of the pass, then recounts only for the log; the loop
            ' continues with the next selection whatever the count says.
            If Me.InsertData_Daten(strSQL.ToString) = False Then Return False
            lngCountGesamt = Me.Count_ToWork_Daten
            If lngCountGesamt > 0 Then
                RaiseEvent LogAction(Me.EPSG.ToString & ": Daten zur Bearbeitung: Beobachtungen: " & lngCountGesamt.ToString)
            End If
        Loop

        ' Reached only when CancelRequested stops the loop, since every other exit returns inside
        ' it.
        RaiseEvent LogAction(Me.EPSG.ToString & ": Bearbeitung abgeschlossen")
        Return True

    End Function

    ''' <summary>
    ''' Returns the numerically larger of the two tolerance codes, e.g. record 3 and release
    ''' precision 5 give 5; equal codes return the record value.
    ''' </summary>
    Private Function Get_ID_Toleranz_Ausgabe(ID_Toleranz_Datensatz As clsEnums.eToleranz, ID_Herausgabegenauigkeit As clsEnums.eToleranz) As Integer
        Dim eToleranz_Ausgabe As clsEnums.eToleranz

        eToleranz_Ausgabe = ID_Toleranz_Datensatz
        If CInt(ID_Herausgabegenauigkeit) > CInt(eToleranz_Ausgabe) Then eToleranz_Ausgabe = ID_Herausgabegenauigkeit

        Return CInt(eToleranz_Ausgabe)

    End Function

    ''' <summary>
    ''' Processes places in passes like Work_Daten, but sorted by ID_Ort and inserted one row per
    ''' statement with only GUID_Ort, EPSG and the projected feature as WKT. Points are built from
    ''' the WGS84 coordinates, areas from the stored WKB.
    ''' </summary>
    Private Function Work_Orte() As Boolean

        Dim objDataSet As DataSet
        Dim strSQL As New StringBuilder ' SQL-Command
        Dim objExtent As Extent
        Dim x As Double
        Dim y As Double
        Dim intGeometrietyp As Integer
        Dim objGeometry As NetTopologySuite.Geometries.Geometry
        Dim strGUID As String
        Dim strWKT_WGS84 As String = ""
        Dim lngMaxValue As Integer = 0
        Dim strRasterValue As String = ""
        Dim lngCount As Integer = 0

        lngMaxValue = Me.Count_ToWork_Orte

        RaiseEvent LogAction(Me.EPSG.ToString & ": Daten zur Bearbeitung: Orte und Gebiete: " & lngMaxValue.ToString)
        ' Nothing to do leaves the progress form untouched.
        If lngMaxValue = 0 Then Return True

        ' Progress
        If Me.Progress IsNot Nothing Then
            With Me.Progress
                .Value = 0
                .MinValue = 0
                .MaxValue = lngMaxValue
                .InfoText = "Geometriedaten werden berechnet (Orte und Gebiete, EPSG: " & Me.EPSG & ")"
                .Refresh()
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

        ' Each pass inserts a row for every selected place with a GUID, so the next selection
        ' excludes them; the loop ends on an empty selection, cancel or an error.
        Do
            If Me.CancelRequested = True Then Exit Do

            ' The valid extent is fetched per pass and compared with the WGS84 columns, as in
            ' Work_Daten.
            objExtent = Application.NetObjects.CoordSystems.GetValidExtent(Me.EPSG)

            ' Oracle applies ROWNUM outside the ordered subquery so the 5000 rows are taken in
            ' ID_Ort order; the other dialects use LIMIT or TOP.
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)

                Case Enums.eDBMS.eOracle
                    strSQL.Clear()
                    strSQL.Append("SELECT * FROM (")
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort,WKB AS WKB,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Geometrietyp AS Geometrietyp FROM tblGeometrie WHERE Flag_Deleted=0 AND NOT GUID_Ort IN ")
                    strSQL.Append("(SELECT DISTINCT GUID_Ort FROM tblGeometrieGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) ")
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    strSQL.Append("ORDER BY ID_Ort) ")
                    strSQL.Append("WHERE ROWNUM < 5001")

                Case Enums.eDBMS.eMySQL
                    strSQL.Clear()
                    strSQL.Append("SELECT * FROM (")
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort,WKB AS WKB,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Geometrietyp AS Geometrietyp FROM tblGeometrie WHERE Flag_Deleted=0 AND NOT GUID_Ort IN ")
                    strSQL.Append("(SELECT DISTINCT GUID_Ort FROM tblGeometrieGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) ")
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    strSQL.Append("ORDER BY ID_Ort) A ")
                    strSQL.Append(" LIMIT 5000")

                Case Enums.eDBMS.eSQLServerCompact
                    strSQL.Clear()
                    strSQL.Append("SELECT TOP (5000) GUID_Ort AS GUID_Ort,WKB AS WKB,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Geometrietyp AS Geometrietyp ")
                    strSQL.Append("FROM tblGeometrie WHERE Flag_Deleted=0 AND NOT GUID_Ort IN ")
                    strSQL.Append("(SELECT DISTINCT GUID_Ort FROM tblGeometrieGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) AND NOT xWGS84 IS NULL AND NOT yWGS84 IS NULL ")
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    strSQL.Append("ORDER BY ID_Ort")

                Case Enums.eDBMS.eSQLServer
                    strSQL.Clear()
                    strSQL.Append("SELECT TOP 5000 GUID_Ort AS GUID_Ort,WKB AS WKB,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Geometrietyp AS Geometrietyp ")
                    strSQL.Append("FROM tblGeometrie WHERE Flag_Deleted=0 AND NOT GUID_Ort IN ")
                    strSQL.Append("(SELECT DISTINCT GUID_Ort FROM tblGeometrieGeometrie WHERE EPSG=" & Me.EPSG & ") AND (xWGS84 <> 0 OR yWGS84 <> 0) AND NOT xWGS84 IS NULL AND NOT yWGS84 IS NULL ")
                    strSQL.Append("AND xWGS84 BETWEEN " & objExtent.MinX.ToString.Replace(",", ".") & " AND " & objExtent.MaxX.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & objExtent.MinY.ToString.Replace(",", ".") & " AND " & objExtent.MaxY.ToString.Replace(",", ".") & " ")
                    strSQL.Append("ORDER BY ID_Ort")

                Case Else
                    Return False

            End Select

            objDataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, 0, False, Nothing, True, 0)
            ' Nothing means failure of the run; an empty result ends processing successfully.
            If objDataSet Is Nothing Then Return False

            If objDataSet.Tables(0).Rows.Count = 0 Then
                RaiseEvent LogAction(Me.EPSG.ToString & ": Bearbeitung abgeschlossen")
                Return True
            End If

            For Each dtrDataRow As DataRow In objDataSet.Tables(0).Rows

                ' Cancel button
                If Me.Progress IsNot Nothing Then
                    If Me.Progress.IsCancelClicked = True Then
                        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            System.Windows.Forms.Application.DoEvents()
                            _IsCanceled = True
                            Return True
                        Else
                            System.Windows.Forms.Application.DoEvents()
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                End If

                ' Init
                x = 0
                ' Reset for every row so values from the previous row cannot carry over when a
                ' column is NULL or not numeric.
                y = 0
                intGeometrietyp = 0
                objGeometry = Nothing

                ' Rows without a GUID are skipped and write nothing.
                strGUID = clsGlobalFunctions.NZ(dtrDataRow("GUID_Ort"), "").ToString
                If strGUID.Trim = "" Then Continue For
                ' IsNumber guards each CDbl and CInt, so non-numeric values leave 0.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(dtrDataRow("xWGS84")) = True Then x = CDbl(dtrDataRow("xWGS84"))
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(dtrDataRow("yWGS84")) = True Then y = CDbl(dtrDataRow("yWGS84"))
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(dtrDataRow("Geometrietyp")) = True Then intGeometrietyp = CInt(clsGlobalFunctions.NZ(dtrDataRow("Geometrietyp"), 0))
                ' Geometrietyp 1 is built as a point from x and y; any other type uses the WKB
                ' blob, falling back to a point from the coordinates when the blob is empty and at
                ' least one coordinate is non-zero.
                If intGeometrietyp = 1 Then
                    ' Punktkoordinate
                    objGeometry = Application.NetObjects.CreatePoint(x, y)
                Else
                    ' Gebiet
                    If clsGlobalFunctions.NZ(dtrDataRow("WKB"), "").ToString.Trim <> "" Then
                        objGeometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(dtrDataRow("WKB"), Byte()))
                    ElseIf x <> 0 Or y <> 0 Then
                        objGeometry = Application.NetObjects.CreatePoint(x, y)
                    End If
                End If

                ' Rows whose geometry is missing or whose projection fails are written with
                ' NULL in sFeature, which keeps them out of later passes.
                ' SQL-Command um Gebiete in die globale Tabelle einzufügen
                If objGeometry IsNot Nothing AndAlso Application.NetObjects.Projection.ProjectGeometry(objGeometry, 4326, Me.EPSG) = True Then
                    ' ProjectGeometry has converted objGeometry in place, and ToString yields its
                    ' WKT text, which is stored as sFeature.
                    strWKT_WGS84 = objGeometry.ToString
                Else
                    strWKT_WGS84 = ""
                End If
                strRasterValue = ""

                ' SQL-Command for single data (Single INSERT into tblGeometrieGeometrie)
                strSQL.Clear()
                ' Unlike Work_Daten, each place is written with its own INSERT, so a failure stops
                ' at exactly that row.
                strSQL.Append("INSERT INTO tblGeometrieGeometrie (")
                strSQL.Append("GUID_Ort, EPSG, sFeature")
                strSQL.Append(") VALUES (")
                strSQL.Append(clsGlobalFunctions.FormatGUID(strGUID, Application.Database.DBMS, ",", True) & ",")
                strSQL.Append(Me.EPSG & ",")
                ' An empty WKT, from missing geometry or failed projection, is written as NULL.
                If strWKT_WGS84.Trim <> "" Then strSQL.Append("'" & strWKT_WGS84 & "'") Else strSQL.Append("NULL")
                strSQL.Append(")")
                ' Fewer than one affected row counts as failure here, stricter than
                ' InsertData_Daten, and ends the run with False after logging.
                If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) < 1 Then
                    RaiseEvent LogError("Work_Orte: Fehler beim INSERT")
                    Return False
                End If

                ' Progress
                If Me.Progress IsNot Nothing Then Me.Progress.PerformStep()

            Next

            ' The recount only feeds the log; the next selection decides whether the loop goes on.
            lngCount = Me.Count_ToWork_Orte
            If lngCount > 0 Then
                RaiseEvent LogAction(Me.EPSG.ToString & ": Daten zur Bearbeitung: Orte und Gebiete: " & lngCount.ToString)
            End If
        Loop
        ' Reached only when CancelRequested stops the loop, since every other exit returns inside
        ' it.
        RaiseEvent LogAction(Me.EPSG.ToString & ": Bearbeitung abgeschlossen")
        Return True

    End Function

#End Region 'Methods

End Class
