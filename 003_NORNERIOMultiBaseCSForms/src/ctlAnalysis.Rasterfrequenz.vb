' Measures how widely the observations behind the current data source cover the TK25 grid of one
' federal state, and writes the counts into the control's grouping grid. The work runs in three
' phases. First, the projected state outline is tested against each sheet and quadrant of the
' state's grid to fix the cells that count. Next, the observation rows are loaded in GUID batches,
' and each point is located in that grid and given a period. Finally, the collected sets become
' either a per-entry table or a one-entry summary. Settings come from fields such as _Bundesland,
' _ID_ArtenTyp, _JoinSynonyme, Rasterfrequenz_IntersectsMode and the four _StartZeitraum years,
' which are sorted and written back before the period logic uses them. _WorkState is polled for a
' cancel request, and every count is the size of a set of distinct sheets, quadrants or points,
' not a sum of hits.
#Region "Imports"

Imports System.ServiceProcess
Imports System.Text
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports System.Data.OleDb
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Interfaces

#End Region

Partial Public Class ctlAnalysis
    Inherits UserControl

    ''' <summary>
    ''' Counts, for every entry with counted observations in GUIDsOfDataSource, how many TK25 sheets and
    ''' quadrants of the chosen federal state it occupies. It counts overall, per period, since
    ''' each period, up to each period, and separately for rows without a period. With more than
    ''' one entry the result is a table with one row per entry; with one entry or none it is a
    ''' three-column summary. Returns False without touching the grid when these are none, when
    ''' no start year is above 0, or when the user cancels; otherwise it fills the grid and
    ''' returns True. As a side effect the four _StartZeitraum fields are rewritten in ascending
    ''' order.
    ''' </summary>
    Private Function Analysis_Rasterfrequenz() As Boolean

        ' Holds the comma-separated GUID list of the batch being built. It is reused across
        ' batches and emptied before each query is sent, so its length always measures only the
        ' current batch against cDBQueryLength.
        Dim sbGUIDs As StringBuilder = New StringBuilder
        Dim strSQL As String = ""
        ' Receives the result of each batch query. It is replaced on every query, and only its
        ' first table is read.
        Dim ds As System.Data.DataSet = Nothing
        ' Supplies the state outline, the PROJ4 definition that outline is stored in, and the TK25
        ' sheet numbers that the selection loop walks.
        Dim bl As clsBundesland = Nothing
        ' Sheet values, as text, that pass the selection test for the state. Both selection lists
        ' are only ever searched with Contains, and their Count is written out as the state totals
        ' in both output layouts.
        Dim lstIntersectingMTBs As List(Of String) = Nothing
        ' Quadrant keys of the form "sheet-quadrant" that pass the selection test. A point is
        ' counted only if its own key is found in here.
        Dim lstIntersectingMTBQs As List(Of String) = Nothing

        ' Per-point cache keyed by the coordinate key. It lives for the whole run rather than per
        ' batch, so a point already seen in an earlier batch is neither located nor tested again.
        Dim dctRasterData As Dictionary(Of String, udtRasterData) = Nothing
        ' Maps a trimmed system code to the ID of the entry of type _ID_ArtenTyp it is counted
        ' under. It is filled in the order rows arrive and is never cleared during a run, so later
        ' batches reuse mappings made in earlier ones.
        Dim dctBelegteArten As Dictionary(Of String, Integer) = Nothing

        ' The state outline after projection. Every sheet and quadrant test in the selection loop
        ' runs against this single geometry.
        Dim geomBL As Geometry = Nothing
        Dim polyMTBQ As Polygon = Nothing
        ' Reused in two roles: first as the item found by sheet number in the selection loop, then
        ' as the item found by point coordinates in the row loop.
        Dim tkItem As clsRasterItem = Nothing
        ' Grid cell of one point: MTB is the sheet number and MTBQ the quadrant from 1 to 4. A
        ' cell with MTB 0 is stored for points that must not be counted.
        Dim mtbq As udtRasterData
        ' Holds the sheet value of the sheet being tested. Quadrant keys are built from it by
        ' appending "-" and a quadrant number from 1 to 4.
        Dim strMTBQ As String = ""

        ' Built in one of two shapes, the wide per-entry table or the three-column summary, and
        ' whichever was built is handed to FillGrid.
        Dim dtResults As DataTable = Nothing
        Dim drResults As DataRow = Nothing

        ' Point coordinates as read from xWGS84 and yWGS84. A null coordinate becomes 0 and still
        ' goes through the grid lookup like any other value.
        Dim dblXWGS84 As Double = 0
        Dim dblYWGS84 As Double = 0
        ' Identifies a point. It keys both the per-point cache and each entry's list of Fundorte.
        Dim strKoordinatesKey As String = ""
        ' ID of the entry a row is counted under. It starts as the row's own ID and may be
        ' replaced by the parent's ID or by the ID found for the requested type.
        Dim intID_Art As Integer = 0

        Dim strDummy As String = ""

        ' Status and type of the entry a row is counted under. Both are overwritten from the
        ' parent columns when a status-2 row is joined to its parent.
        Dim intID_TaxaStatus As Integer = 0
        Dim intID_ArtenTyp As Integer = 0
        ' Trimmed system code of the counted entry. It is the key into dctBelegteArten, and the
        ' prefix search compares these trimmed codes.
        Dim strSystemcode As String = ""
        ' Scratch integer with two uses below: the ID returned by GetIDArtParent, and the quadrant
        ' number of a point inside its sheet.
        Dim intIntMTB As Integer = 0

        ' Set once a higher-type row has been mapped to an ID, so the later mapping steps for that
        ' row are skipped.
        Dim blnBearbeitet As Boolean = False
        ' Nullable, so a missing Jahr or Datum can be told apart from a real value; a missing
        ' value never becomes year 0.
        Dim gJahr As System.Nullable(Of Integer)
        Dim gDatum As System.Nullable(Of Date)

        ' The single entry described in the summary layout, or 0 when no entry was counted at all.
        Dim intArtDummy As Integer = 0
        ' Period of the current row, 0 when no year is known. It selects the Case that fills the
        ' period buckets.
        Dim intZeitraumBeobachtet As Integer = 0

        ' Start years gathered from the four fields, sorted ascending and without duplicates.
        Dim sdStartZeitraum As SortedSet(Of Integer)
        ' Further down this is only the new list handed to a bucket dictionary for an entry seen
        ' there for the first time. It then holds sheet numbers or quadrant keys, not start years.
        Dim lstStartZeitraum As New List(Of Integer)
        ' New list of coordinate keys created for an entry's first Fundort.
        Dim lstDummy As List(Of String)

        ' Entry ID to its distinct coordinate keys; the length of the list is the Fundorte count.
        Dim dctFundorte1 As New Dictionary(Of Integer, List(Of String))
        ' Entry ID to the distinct sheet numbers it was seen on, across all periods including
        ' period 0.
        Dim dctGefundeneMTB1 As New Dictionary(Of Integer, List(Of Integer))
        ' Entry ID to the distinct quadrant keys, computed as sheet * 10 + quadrant, across all
        ' periods.
        Dim dctGefundeneMTBQ1 As New Dictionary(Of Integer, List(Of Integer))
        ' Entry ID to the number of counted rows. Its keys alone decide which entries get an
        ' output row and which of the two layouts is built.
        Dim dctGesamtBeobachtungen1 As New Dictionary(Of Integer, Integer)

        ' Period-0 buckets, for rows whose period came out as 0.
        Dim dctGefundeneMTB_zeitraum_unbekannt1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_unbekannt1 As New Dictionary(Of Integer, List(Of Integer))
        ' Exact-period buckets: a row goes only into the bucket of its own period.
        Dim dctGefundeneMTB_zeitraum_1_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_1_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_2_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_2_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_3_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_3_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_4_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_4_1 As New Dictionary(Of Integer, List(Of Integer))

        ' Since-period buckets: ab_j collects rows of period j or later. So the set in ab_j is
        ' always a subset of the set in ab_(j-1) for the same entry.
        Dim dctGefundeneMTB_zeitraum_ab_1_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_ab_1_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_ab_2_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_ab_2_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_ab_3_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_ab_3_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_ab_4_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_ab_4_1 As New Dictionary(Of Integer, List(Of Integer))

        ' Up-to buckets: bis_j collects rows of periods 1 to j, so bis_j is always a subset of
        ' bis_(j+1). bis_1 receives exactly the rows of the exact period-1 bucket, and bis_4
        ' exactly the rows of ab_1.
        Dim dctGefundeneMTB_zeitraum_bis_1_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_bis_1_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_bis_2_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_bis_2_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_bis_3_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_bis_3_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTB_zeitraum_bis_4_1 As New Dictionary(Of Integer, List(Of Integer))
        Dim dctGefundeneMTBQ_zeitraum_bis_4_1 As New Dictionary(Of Integer, List(Of Integer))
        ' Read once. Its Count bounds the batch loop and sets the progress maximum for the second
        ' phase.
        Dim GUIDs As clsGUIDCollection = GUIDsOfDataSource()

        ' Without GUIDs there is nothing to query; this returns before the start years or the
        ' progress window are touched.
        If GUIDs.Count = 0 Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        ' The sorted set drops duplicate start years and orders them ascending, so periods are
        ' always numbered oldest first, whatever order they were entered in. Example: 1990, 0,
        ' 1980, 1990 become 1980 and 1990. Period 1 then starts in 1980, period 2 in 1990, and
        ' periods 3 and 4 stay 0.
        sdStartZeitraum = New SortedSet(Of Integer)

        ' Only years above 0 are taken; 0 or a negative value leaves the slot unused.
        If _StartZeitraum1 > 0 Then
            sdStartZeitraum.Add(_StartZeitraum1)
        End If
        If _StartZeitraum2 > 0 Then
            sdStartZeitraum.Add(_StartZeitraum2)
        End If
        If _StartZeitraum3 > 0 Then
            sdStartZeitraum.Add(_StartZeitraum3)
        End If
        If _StartZeitraum4 > 0 Then
            sdStartZeitraum.Add(_StartZeitraum4)
        End If

        ' Clearing all four fields before the write-back keeps slots beyond the number of
        ' distinct years at 0. Without it an earlier value would survive, for example in
        ' _StartZeitraum3 when only two years remain. Everything below treats a start of 0 as
        ' "period not used".
        _StartZeitraum1 = 0
        _StartZeitraum2 = 0
        _StartZeitraum3 = 0
        _StartZeitraum4 = 0

        ' The fields are already 0 here, so after this failure all four start years stay
        ' cleared.
        If sdStartZeitraum.Count = 0 Then
            SetError("Es sind keine gültigen Jahresangaben für die Auswertung vorhanden.")
            Return False
        End If

        ' ElementAtOrDefault walks the sorted set in ascending order; the Count checks leave
        ' the higher slots at 0.
        _StartZeitraum1 = sdStartZeitraum.ElementAtOrDefault(0)
        If sdStartZeitraum.Count > 1 Then
            ' Trace for the set {1980, 1990}: slot 1 takes 1980, the test 2 > 1 lets slot 2 take
            ' 1990, and 2 > 2 fails, so slots 3 and 4 keep the 0 written just above.
            _StartZeitraum2 = sdStartZeitraum.ElementAtOrDefault(1)
        End If
        If sdStartZeitraum.Count > 2 Then
            _StartZeitraum3 = sdStartZeitraum.ElementAtOrDefault(2)
        End If
        If sdStartZeitraum.Count > 3 Then
            _StartZeitraum4 = sdStartZeitraum.ElementAtOrDefault(3)
        End If

        ' The window starts with a range of 0 to 100. It is re-ranged to the sheet count and
        ' then to the GUID count as each phase begins.
        If _ShowProgress Then
            _Progress = New frmProgress(False)
            With _Progress
                ' A cancel request is acted on only where the loops poll _WorkState. One made
                ' while a batch query runs therefore waits until that query and all its rows have
                ' been processed.
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .InfoText = "Raster werden ermittelt... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
        End If

        ' The state outline is passed to ProjectGeometry, converting it from its own PROJ4
        ' definition to the TK25 system. This happens before it is tested against the sheet
        ' and quadrant polygons.
        bl = New clsBundesland(_Bundesland)
        geomBL = bl.Geometry
        _App.NetObjects.Projection.ProjectGeometry(geomBL, bl.GeometryPROJ4, clsCoordinateSystems.Proj4_TK25)

        ' New lists and dictionaries are created on every call, so nothing from an earlier run,
        ' such as cached points or code mappings, carries over into this one.
        lstIntersectingMTBs = New List(Of String)
        lstIntersectingMTBQs = New List(Of String)
        dctRasterData = New Dictionary(Of String, udtRasterData)
        dctBelegteArten = New Dictionary(Of String, Integer)

        If _ShowProgress Then
            If Not _Progress Is Nothing Then
                With _Progress
                    .MinValue = 0
                    ' One step per sheet number of the state, so the bar follows the selection
                    ' loop.
                    .MaxValue = bl.TK25RasterNums.Count
                    .Value = 0
                    .Increment = 1
                    .Refresh()
                End With
            End If
        End If

        ' Builds the lists of selected sheets and quadrants from the state's TK25 sheet
        ' numbers. Cancellation is checked once per sheet.
        For Each intMTB As Integer In bl.TK25RasterNums
            ' On cancel the progress window is closed, the work state is reset to NoWork and
            ' False is returned. Nothing is written to the grid.
            If _WorkState = eWorkState.CancelQuestioned Then
                If Not _Progress Is Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                ' Resetting to NoWork leaves no pending cancel request for the next run to find.
                _WorkState = eWorkState.NoWork
                Return False
            End If

            ' The item found by sheet number supplies the sheet polygon, its quadrant polygons
            ' and the sheet value used in all keys.
            tkItem = _App.NetObjects.GISFunctions.GetTK25Item(intMTB)
            strMTBQ = tkItem.Value

            ' Only numeric sheet values are listed. This keeps CInt(tkItem.Value) further down
            ' from ever meeting a non-numeric value, because a point only reaches that call if
            ' its sheet value is in lstIntersectingMTBs.
            If Not IsNumber(strMTBQ) Then
                Continue For
            End If

            ' Sheets and quadrants are selected separately, each with the same mode. A
            ' quadrant can be listed while its sheet is not, for example in the 75 % mode when
            ' a sheet lies 60 % inside and one of its quadrants fully inside. Observations in
            ' such a quadrant are still dropped below, because the sheet test comes first.
            Select Case Rasterfrequenz_IntersectsMode
                Case eRasterfrequenzIntersectsMode.Intersects_100
                    ' In NetTopologySuite, Contains still holds when the sheet touches the state
                    ' border from inside. It fails as soon as any part of the sheet lies outside
                    ' the state.
                    If geomBL.Contains(tkItem.Polygon) Then
                        lstIntersectingMTBs.Add(strMTBQ)
                    End If
                Case eRasterfrequenzIntersectsMode.Intersects_75
                    ' This is the share of the sheet area that lies inside the state. Example:
                    ' sheet area 100 with overlap 80 gives 0.8, which passes 75 %, 50 % and 25
                    ' %; overlap 40 gives 0.4 and passes only 25 %.
                    If geomBL.Intersection(tkItem.Polygon).Area / tkItem.Polygon.Area >= 0.75 Then
                        lstIntersectingMTBs.Add(strMTBQ)
                    End If
                Case eRasterfrequenzIntersectsMode.Intersects_50
                    ' Same ratio with a lower bar, so every sheet that passes the 75 % mode also
                    ' passes here.
                    If geomBL.Intersection(tkItem.Polygon).Area / tkItem.Polygon.Area >= 0.5 Then
                        lstIntersectingMTBs.Add(strMTBQ)
                    End If
                Case eRasterfrequenzIntersectsMode.Intersects_25
                    ' Lowest bar of the area modes. Example: overlap 30 on a sheet of area 100
                    ' gives 0.3, which passes here but fails the 50 % mode.
                    If geomBL.Intersection(tkItem.Polygon).Area / tkItem.Polygon.Area >= 0.25 Then
                        lstIntersectingMTBs.Add(strMTBQ)
                    End If
                ' Any other mode value counts a sheet as soon as it intersects the state at
                ' all.
                Case Else
                    ' Intersects is also true when the sheet only touches the state border, so a
                    ' sheet that shares nothing but an edge is selected in this mode.
                    If geomBL.Intersects(tkItem.Polygon) Then
                        lstIntersectingMTBs.Add(strMTBQ)
                    End If
            End Select

            ' A sheet lying completely inside the state passes every mode for all four of its
            ' quadrants: Contains holds, the area ratio is 1, and it intersects. So its
            ' quadrants are listed without testing each one.
            If geomBL.Contains(tkItem.Polygon) Then
                For intQ = 1 To 4
                    ' Quadrant keys have the form "<sheet value>-<quadrant>", for example
                    ' "4523-2". The observation lookup below builds the same form, so both
                    ' places must change together.
                    lstIntersectingMTBQs.Add(strMTBQ & "-" & CStr(intQ))
                Next
            Else
                ' Quadrants of a sheet that is partly inside, or entirely outside, are tested one
                ' by one. A sheet wholly outside gets no quadrants listed, except quadrants that
                ' touch the border in the default mode.
                For intQ = 1 To 4
                    ' The quadrant numbers 1 to 4 become the key suffix that observations are
                    ' matched against below.
                    polyMTBQ = tkItem.ChildPolygon(intQ)
                    ' The mode is applied again per quadrant, with ratios taken against the
                    ' quadrant's own area, so a sheet can pass while one of its quadrants fails.
                    ' Example, 75 % mode: a sheet 80 % inside is selected, but its quadrant that
                    ' is only 40 % inside is not, and points in that quadrant are dropped.
                    Select Case Rasterfrequenz_IntersectsMode
                        Case eRasterfrequenzIntersectsMode.Intersects_100
                            If geomBL.Contains(polyMTBQ) Then
                                lstIntersectingMTBQs.Add(strMTBQ & "-" & CStr(intQ))
                            End If
                        Case eRasterfrequenzIntersectsMode.Intersects_75
                            ' Same area share as for sheets, taken per quadrant.
                            If geomBL.Intersection(polyMTBQ).Area / polyMTBQ.Area >= 0.75 Then
                                lstIntersectingMTBQs.Add(strMTBQ & "-" & CStr(intQ))
                            End If
                        Case eRasterfrequenzIntersectsMode.Intersects_50
                            ' Example: a quadrant of area 25 with an overlap of 12.5 gives 0.5; it
                            ' passes here but fails the 75 % test.
                            If geomBL.Intersection(polyMTBQ).Area / polyMTBQ.Area >= 0.5 Then
                                lstIntersectingMTBQs.Add(strMTBQ & "-" & CStr(intQ))
                            End If
                        Case eRasterfrequenzIntersectsMode.Intersects_25
                            If geomBL.Intersection(polyMTBQ).Area / polyMTBQ.Area >= 0.25 Then
                                lstIntersectingMTBQs.Add(strMTBQ & "-" & CStr(intQ))
                            End If
                        Case Else
                            ' Touching counts here too, so a quadrant that only shares an edge
                            ' with the state is listed.
                            If geomBL.Intersects(polyMTBQ) Then
                                lstIntersectingMTBQs.Add(strMTBQ & "-" & CStr(intQ))
                            End If
                    End Select
                Next
            End If

            ' One step per sheet. The ?. is needed because the window only exists when
            ' _ShowProgress is set.
            _Progress?.PerformStep()

        Next

        ' From here on there is one step per GUID, not one per query.
        If _ShowProgress Then
            If Not _Progress Is Nothing Then
                With _Progress
                    .MinValue = 0
                    .MaxValue = GUIDs.Count
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden verarbeitet... Bitte warten..."
                    .Refresh()
                End With
            End If
        End If

        ' The GUIDs are collected into comma-separated IN lists and queried in batches. The
        ' rows of each batch are processed right after its query, so all counts build up batch
        ' by batch.
        For i As Integer = 0 To GUIDs.Count - 1

            ' Cancellation is checked once per GUID, with the same cleanup as in the sheet
            ' loop.
            If _WorkState = eWorkState.CancelQuestioned Then
                If Not _Progress Is Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                _WorkState = eWorkState.NoWork
                Return False
            End If

            ' The first GUID of a batch gets no leading comma; sbGUIDs is empty again after
            ' every query.
            If sbGUIDs.ToString = "" Then
                sbGUIDs.Append(FormatGUID(GUIDs(i), _App.Database.OLEDBConnection, ",", True))
            Else
                ' Every GUID after the first gets a leading comma, so the list never ends with a
                ' comma.
                sbGUIDs.Append("," & FormatGUID(GUIDs(i), _App.Database.OLEDBConnection, ",", True))
            End If

            ' A batch is sent once its text is longer than cDBQueryLength, or at the last GUID
            ' so the remainder is not left out. The length check comes after appending, so a
            ' batch can exceed cDBQueryLength by one formatted GUID.
            If sbGUIDs.ToString.Length > cDBQueryLength OrElse i = GUIDs.Count - 1 Then

                ' The INNER JOIN drops observations whose ID_Art has no tblArten row. The LEFT
                ' OUTER JOIN keeps entries without a parent, and their parent columns come
                ' back null.
                strSQL = _
                              "SELECT " & _
                                    "xWGS84 AS xWGS84, " & _
                                    "yWGS84 AS yWGS84, " & _
                                    "tblDaten.ID_Art AS ID_Art, " & _
                                    "Datum AS Datum, " & _
                                    "Monat AS Monat, " & _
                                    "Jahr AS Jahr, " & _
                                    "tblArten.SystemCode AS SystemCode, " & _
                                    "tblArten.ID_ArtenTyp AS ID_ArtenTyp, " & _
                                    "tblArten.ID_TaxaStatus AS ID_TaxaStatus, " & _
                                    "tblArtenParent.SystemCode AS SystemCodeParent, " & _
                                    "tblArtenParent.ID_ArtenTyp AS ID_ArtenTypParent, " & _
                                    "tblArtenParent.ID_TaxaStatus AS ID_TaxaStatusParent, " & _
                                    "tblArtenParent.ID_Art AS ID_ArtParent " & _
                                "FROM tblDaten " & _
                                "INNER JOIN tblArten " & _
                                    "ON tblDaten.ID_Art = tblArten.ID_Art " & _
                                "LEFT OUTER JOIN tblArten tblArtenParent " & _
                                    "ON tblArten.ID_Parent = tblArtenParent.ID_Art " & _
                                    "WHERE GUID_Daten IN (" & sbGUIDs.ToString & ")"

                ' The batch is cleared before the query runs. A query that returns Nothing or
                ' no rows is therefore not repeated, and its GUIDs add nothing to the counts.
                sbGUIDs.Clear()

                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                ' Continue For here continues the GUID loop, so the progress step at the end of
                ' that loop is not taken on this pass.
                If ds Is Nothing Then
                    Continue For
                End If

                ' An empty result likewise ends this pass early, before the progress step.
                If ds.Tables(0).Rows.Count = 0 Then
                    Continue For
                End If

                ' Inside this loop, Continue For moves on to the next row because it refers to the
                ' innermost For. The Exit For in the prefix search leaves only that search loop.
                For Each dr As DataRow In ds.Tables(0).Rows

                    ' NZ turns null IDs into 0 and a null system code into an empty string.
                    intID_Art = NZ(dr("ID_Art"), 0)
                    intID_ArtenTyp = NZ(dr("ID_ArtenTyp"), 0)
                    intID_TaxaStatus = NZ(dr("ID_TaxaStatus"), 0)
                    ' Trim makes codes that differ only in surrounding spaces share one
                    ' dctBelegteArten key.
                    strSystemcode = NZ(dr("SystemCode"), "").ToString.Trim

                    ' When _JoinSynonyme is set, rows with ID_TaxaStatus 2 are counted under
                    ' their parent entry: the parent's ID, type, status and system code
                    ' replace the row's own. If there is no parent, the NZ defaults give ID 0,
                    ' type 0 and an empty code.
                    If intID_TaxaStatus = 2 Then

                        ' With _JoinSynonyme off, a status-2 row keeps its own ID, type and code,
                        ' and is counted as an entry of its own.
                        If _JoinSynonyme Then

                            intID_Art = NZ(dr("ID_ArtParent"), 0)
                            intID_ArtenTyp = NZ(dr("ID_ArtenTypParent"), 0)
                            intID_TaxaStatus = NZ(dr("ID_TaxaStatusParent"), 0)
                            strSystemcode = NZ(dr("SystemCodeParent"), "").ToString.Trim

                        End If

                    End If

                    ' Entries of a lower type than _ID_ArtenTyp are not counted at all. This
                    ' also drops a row that was replaced by a missing parent (type 0) whenever
                    ' _ID_ArtenTyp is above 0.
                    If intID_ArtenTyp < _ID_ArtenTyp Then
                        Continue For
                    End If

                    ' Entries of a higher type are counted under an entry of type
                    ' _ID_ArtenTyp. dctBelegteArten maps system codes to that entry's ID. It
                    ' is tried first by exact code, then by prefix, and only then through
                    ' GetIDArtParent.
                    If intID_ArtenTyp > _ID_ArtenTyp Then

                        'Unterarten
                        blnBearbeitet = False
                        ' An exact hit comes from an entry of the requested type registered
                        ' earlier in the run, or from a code cached by an earlier prefix match or
                        ' GetIDArtParent call, which may be a cached 0.
                        If dctBelegteArten.ContainsKey(strSystemcode) Then
                            blnBearbeitet = True
                            intID_Art = dctBelegteArten.Item(strSystemcode)
                        End If

                        If Not blnBearbeitet Then

                            ' This is a prefix match against the codes registered so far in
                            ' this run. The first key found wins, and the subordinate code is
                            ' cached under the same ID. Example: with "AB" mapped to 17, a row
                            ' coded "AB12" is counted as 17. Because only codes already seen
                            ' are searched, the result can depend on the order of the rows.
                            For Each strSystemKey In dctBelegteArten.Keys
                                ' StartsWith is called without a comparison type, so it compares
                                ' the trimmed codes under the current culture's rules.
                                If strSystemcode.StartsWith(strSystemKey) Then
                                    blnBearbeitet = True
                                    intID_Art = dctBelegteArten.Item(strSystemKey)
                                    ' Adding to dctBelegteArten while its Keys are being
                                    ' enumerated would make the next enumeration step throw. The
                                    ' Exit For right after this Add ends the enumeration before
                                    ' that step, so the loop must always leave immediately after
                                    ' adding.
                                    If Not dctBelegteArten.ContainsKey(strSystemcode) Then
                                        dctBelegteArten.Add(strSystemcode, intID_Art)
                                    End If
                                    Exit For
                                End If
                            Next

                        End If

                        ' Reached only when neither an exact nor a prefix match was found.
                        ' GetIDArtParent receives the row's own ID and the requested type.
                        If Not blnBearbeitet Then
                            ' The value returned by GetIDArtParent is cached under the system
                            ' code even when it is 0. Later rows with the same code are then
                            ' dropped without another call. intIntMTB only serves as a
                            ' temporary here.
                            intIntMTB = _App.NetObjects.Functions.GetIDArtParent(_App, intID_Art, _ID_ArtenTyp, strDummy)
                            If Not dctBelegteArten.ContainsKey(strSystemcode) Then
                                dctBelegteArten.Add(strSystemcode, intIntMTB)
                            End If
                            ' A returned or cached 0 leads straight to the skip just below.
                            intID_Art = intIntMTB
                        End If

                        ' No entry of type _ID_ArtenTyp was found, so the row is skipped.
                        If intID_Art = 0 Then
                            Continue For
                        End If

                    End If

                    ' Entries exactly at the requested type register their own code. This lets
                    ' subordinate rows later in the run be matched to them by prefix.
                    If intID_ArtenTyp = _ID_ArtenTyp Then
                        ' The first row seen at the requested type fixes the ID for its code. A
                        ' later entry carrying the same code does not replace that ID.
                        If Not dctBelegteArten.ContainsKey(strSystemcode) Then
                            dctBelegteArten.Add(strSystemcode, intID_Art)
                        End If
                    End If

                    ' Null coordinates become 0 before the grid lookup.
                    dblXWGS84 = CDbl_DE(NZ(dr("xWGS84"), 0))
                    dblYWGS84 = CDbl_DE(NZ(dr("yWGS84"), 0))
                    ' Both values are read as nullable, and the choice of which one sets the
                    ' period is made further down.
                    gJahr = DBValueToNullableInteger(dr("Jahr"))
                    gDatum = DBValueToNullableDate(dr("Datum"), False)

                    ' Rows whose coordinates give the same key share one grid lookup and count
                    ' as one Fundort.
                    strKoordinatesKey = _App.NetObjects.GISFunctions.GetKoordinatesKey(dblXWGS84, dblYWGS84)

                    ' Each distinct point is located on the grid only once. A point that fails
                    ' any test is cached with MTB 0, so later rows at the same point are
                    ' skipped without another lookup.
                    If Not dctRasterData.ContainsKey(strKoordinatesKey) Then

                        ' The point is passed with its WGS84 definition, while the sheet lists
                        ' were built from the projected state outline. The two meet only through
                        ' the sheet value string.
                        tkItem = _App.NetObjects.GISFunctions.GetTK25Item(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84)

                        ' The point lies outside the TK25 grid.
                        If tkItem Is Nothing Then
                            mtbq = New udtRasterData With {
                                .MTB = 0,
                                .MTBQ = 0
                            }
                            dctRasterData.Add(strKoordinatesKey, mtbq)
                            Continue For
                        End If

                        ' The sheet is not selected for the state, so the point is dropped
                        ' even when its quadrant is listed.
                        If Not lstIntersectingMTBs.Contains(tkItem.Value) Then
                            mtbq = New udtRasterData With {
                                .MTB = 0,
                                .MTBQ = 0
                            }
                            dctRasterData.Add(strKoordinatesKey, mtbq)
                            Continue For
                        End If

                        ' Quadrant number of the point inside its sheet, used as the suffix of
                        ' the quadrant key.
                        intIntMTB = tkItem.GetRasterValue(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84, 1, 1)

                        ' The key text must match the "sheet-quadrant" form built in the selection
                        ' loop exactly, with no spaces around the dash.
                        If Not lstIntersectingMTBQs.Contains(tkItem.Value & "-" & CStr(intIntMTB)) Then
                            mtbq = New udtRasterData With {
                                .MTB = 0,
                                .MTBQ = 0
                            }
                            dctRasterData.Add(strKoordinatesKey, mtbq)
                            Continue For
                        End If

                        ' CInt cannot meet a non-numeric value here: tkItem.Value passed the
                        ' lstIntersectingMTBs test, and only numeric sheet values go into that
                        ' list.
                        mtbq = New udtRasterData With {
                            .MTB = CInt(tkItem.Value),
                            .MTBQ = intIntMTB
                        }
                        ' Only points that passed all three tests are cached with a real cell, so
                        ' every later row at the same key goes straight to counting.
                        dctRasterData.Add(strKoordinatesKey, mtbq)
                    End If

                    If Not dctRasterData.ContainsKey(strKoordinatesKey) Then
                        Continue For
                    End If

                    ' From here on the row is counted. Every bucket update uses this one cached
                    ' cell, so rows at one point always land on the same sheet and quadrant.
                    mtbq = dctRasterData.Item(strKoordinatesKey)
                    ' MTB 0 is the marker for "not counted".
                    If mtbq.MTB = 0 Then
                        Continue For
                    End If

                    ' The year of Datum is used first and Jahr only when there is no date.
                    ' With neither, the period stays 0.
                    intZeitraumBeobachtet = 0
                    If gDatum.HasValue Then
                        ' Only the year part of Datum matters, so two dates in the same year
                        ' always get the same period.
                        intZeitraumBeobachtet = GetZeitraumRasterfrequenz(gDatum.Value.Year)
                    Else
                        If gJahr.HasValue Then
                            ' Jahr goes through the same function, so a row with only a year is
                            ' placed exactly like a dated row of that year.
                            intZeitraumBeobachtet = GetZeitraumRasterfrequenz(gJahr.Value)
                        End If
                    End If

                    ' Fundorte holds the distinct coordinate keys per entry. Repeated
                    ' observations at one point count once here, but each one counts in
                    ' dctGesamtBeobachtungen1.
                    If Not dctFundorte1.ContainsKey(intID_Art) Then
                        lstDummy = New List(Of String)
                        lstDummy.Add(strKoordinatesKey)
                        dctFundorte1.Add(intID_Art, lstDummy)
                    Else
                        ' Contains on a List scans it, so the cost of this check grows with the
                        ' number of distinct points of the entry.
                        If Not dctFundorte1.Item(intID_Art).Contains(strKoordinatesKey) Then
                            dctFundorte1.Item(intID_Art).Add(strKoordinatesKey)
                        End If
                    End If

                    If Not dctGefundeneMTB1.ContainsKey(intID_Art) Then
                        ' A new list is needed for each entry because the dictionary keeps the
                        ' list object. Reusing one instance would make several entries share
                        ' and grow the same list.
                        lstStartZeitraum = New List(Of Integer)
                        lstStartZeitraum.Add(mtbq.MTB)
                        dctGefundeneMTB1.Add(intID_Art, lstStartZeitraum)
                    Else
                        ' A sheet already present is not added again, so the final Count is the
                        ' number of distinct sheets, not of rows.
                        If Not dctGefundeneMTB1.Item(intID_Art).Contains(mtbq.MTB) Then
                            dctGefundeneMTB1.Item(intID_Art).Add(mtbq.MTB)
                        End If
                    End If

                    If Not dctGefundeneMTBQ1.ContainsKey(intID_Art) Then
                        lstStartZeitraum = New List(Of Integer)
                        ' Quadrants are keyed as sheet * 10 + quadrant, so quadrant 2 of sheet
                        ' 4523 becomes 45232. The key stays unique per sheet because quadrants
                        ' run only from 1 to 4.
                        lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                        dctGefundeneMTBQ1.Add(intID_Art, lstStartZeitraum)
                    Else
                        ' Example: rows on sheet 4523 in quadrants 2, 2 and 3 leave this list with
                        ' 45232 and 45233, which is a count of 2.
                        If Not dctGefundeneMTBQ1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                            dctGefundeneMTBQ1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                        End If
                    End If

                    ' Counts every row that got this far, so for each entry it is at least the
                    ' number of its Fundorte.
                    If Not dctGesamtBeobachtungen1.ContainsKey(intID_Art) Then
                        dctGesamtBeobachtungen1.Add(intID_Art, 1)
                    Else
                        ' Counts rows, not points. Three rows at one point give 3 here but only
                        ' one Fundort.
                        dctGesamtBeobachtungen1.Item(intID_Art) += 1
                    End If

                    'Daten für Zeitraum aufbereiten

                    Select Case intZeitraumBeobachtet

                        ' Each observation goes into its own period bucket and also into the
                        ' cumulative ones: "ab_j" for every j up to its period, and "bis_j"
                        ' for every j from its period on. Example: a row in period 2 lands in
                        ' _2, ab_1, ab_2, bis_2, bis_3 and bis_4. Period 0 is set when neither
                        ' Datum nor Jahr is present, or is returned as 0 by
                        ' GetZeitraumRasterfrequenz. Those rows only go to the "unbekannt"
                        ' bucket and never to ab or bis, but they are already in the overall
                        ' totals above. A period value outside 0 to 4 matches no Case and is
                        ' likewise counted only in the totals.
                        Case 0

                            ' Every bucket below is filled the same way: sheets and quadrant keys
                            ' go into separate lists per entry, and each value enters a list once.
                            ' A bucket's count is therefore a number of distinct cells, and an
                            ' entry gets a list in a bucket only after its first row there.
                            If Not dctGefundeneMTB_zeitraum_unbekannt1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_unbekannt1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_unbekannt1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_unbekannt1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_unbekannt1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_unbekannt1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_unbekannt1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_unbekannt1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                        ' Period 1 also belongs to ab_1 and to every bis bucket, because every
                        ' "up to" range starts at the first period.
                        Case 1

                            ' Example: an entry seen on sheet 4523 in period 1 and on 4624 in
                            ' period 3 ends with 1 sheet in period 1 and 1 in period 3. It also
                            ' has ab_1 = 2, ab_2 = 1, ab_3 = 1, bis_1 = 1, bis_2 = 1, bis_3 = 2
                            ' and bis_4 = 2.
                            If Not dctGefundeneMTB_zeitraum_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_1_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_1_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_1_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_1_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            ' bis_1 is filled only here, together with the exact period-1 bucket,
                            ' so the two always hold the same sets.
                            If Not dctGefundeneMTB_zeitraum_bis_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_1_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_1_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_1_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_1_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_bis_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_2_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_2_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_2_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_2_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_bis_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_3_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_3_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            ' bis_4 is filled for every period from 1 to 4, exactly like ab_1, so
                            ' those two buckets always hold the same sets.
                            If Not dctGefundeneMTB_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                        ' Period 2 counts since periods 1 and 2 and up to periods 2, 3 and 4,
                        ' but not up to period 1.
                        Case 2

                            If Not dctGefundeneMTB_zeitraum_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_2_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_2_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_2_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_2_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            ' A sheet already hit in period 1 is not added to ab_1 again. ab_1
                            ' therefore counts distinct sheets across all dated periods, not the
                            ' sum of the period counts.
                            If Not dctGefundeneMTB_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_ab_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_2_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_2_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            ' Example: sheet 4523 hit in period 1 and again in period 2 gives
                            ' bis_2 a single sheet, while the exact periods 1 and 2 each show 1.
                            If Not dctGefundeneMTB_zeitraum_bis_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_2_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_2_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_2_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_2_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_bis_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_3_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_3_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                        ' Period 3 counts since periods 1 to 3 and up to periods 3 and 4.
                        Case 3

                            If Not dctGefundeneMTB_zeitraum_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_3_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_3_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_3_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_3_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_ab_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_2_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_2_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            ' ab_3 is first filled here, so it holds only rows of periods 3 and 4.
                            If Not dctGefundeneMTB_zeitraum_ab_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_3_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_3_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_3_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_3_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_bis_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_3_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_3_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                        ' Period 4 counts since periods 1 to 4 and only up to period 4.
                        Case 4

                            If Not dctGefundeneMTB_zeitraum_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_4_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_4_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_4_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_4_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_1_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_1_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_ab_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_2_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_2_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_2_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_2_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_ab_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_3_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_3_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_3_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_3_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_3_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_3_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            ' ab_4 is filled only here, next to the exact period-4 bucket, so the
                            ' two always hold the same sets.
                            If Not dctGefundeneMTB_zeitraum_ab_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_ab_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_ab_4_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_ab_4_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_ab_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_ab_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_ab_4_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_ab_4_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                            If Not dctGefundeneMTB_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB)
                                dctGefundeneMTB_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB) Then
                                    dctGefundeneMTB_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB)
                                End If
                            End If

                            If Not dctGefundeneMTBQ_zeitraum_bis_4_1.ContainsKey(intID_Art) Then
                                lstStartZeitraum = New List(Of Integer)
                                lstStartZeitraum.Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                dctGefundeneMTBQ_zeitraum_bis_4_1.Add(intID_Art, lstStartZeitraum)
                            Else
                                If Not dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Contains(mtbq.MTB * 10 + mtbq.MTBQ) Then
                                    dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intID_Art).Add(mtbq.MTB * 10 + mtbq.MTBQ)
                                End If
                            End If

                    End Select

                Next

            End If

            ' One step per GUID, whether or not a query was sent on this pass.
            _Progress?.PerformStep()

        Next

        'Ergebnisse ausgeben

        Dim strDummy1 As String = ""

        ' More than one counted entry gives the per-entry table; exactly one entry or none
        ' gives the summary layout. Rows are taken from the keys of dctGesamtBeobachtungen1,
        ' so only entries with at least one counted observation appear.
        If dctGesamtBeobachtungen1.Keys.Count > 1 Then

            dtResults = New DataTable

            ' These column names are matched, lower-cased, in the header loop after FillGrid. A
            ' renamed column needs its Case there renamed as well, or it gets no custom header.
            dtResults.Columns.Add(New DataColumn("ID_Art", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
            dtResults.Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
            ' The columns from ID_Art through Fundorte have no Case in the header loop and are
            ' never hidden there.
            dtResults.Columns.Add(New DataColumn("Bundesland", Type.GetType("System.String")))
            dtResults.Columns.Add(New DataColumn("TK25_gesamt", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Quadranten_gesamt", Type.GetType("System.Int32")))
            ' Beobachtungen counts rows and Fundorte counts distinct points, both over all periods
            ' together.
            dtResults.Columns.Add(New DataColumn("Beobachtungen", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Fundorte", Type.GetType("System.Int32")))
            ' Distinct sheets and quadrant keys over all periods, including period 0 and any
            ' period value that matched no Case.
            dtResults.Columns.Add(New DataColumn("Belegte_TK25", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten", Type.GetType("System.Int32")))

            ' Exact periods 1 to 4.
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_1", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_2", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_3", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_4", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_1", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_2", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_3", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_4", Type.GetType("System.Int32")))

            ' Since periods 1 to 4.
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_ab_1", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_ab_2", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_ab_3", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_ab_4", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_ab_1", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_ab_2", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_ab_3", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_ab_4", Type.GetType("System.Int32")))

            ' Up to periods 1 to 4.
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_bis_1", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_bis_2", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_bis_3", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_bis_4", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_bis_1", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_bis_2", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_bis_3", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_bis_4", Type.GetType("System.Int32")))

            ' Rows of period 0.
            dtResults.Columns.Add(New DataColumn("Belegte_TK25_0", Type.GetType("System.Int32")))
            dtResults.Columns.Add(New DataColumn("Belegte_Quadranten_0", Type.GetType("System.Int32")))

            ' Rows follow the order in which the dictionary enumerates its keys. No sorting is
            ' done here, so the rows are not ordered by ID or by name.
            For Each intArt As Integer In dctGesamtBeobachtungen1.Keys

                drResults = dtResults.NewRow
                drResults.Item("ID_Art") = intArt
                ' The names come from the entry the row was counted under. That can be a parent or
                ' an entry of the requested type rather than the entry actually observed.
                drResults.Item("Art_Deutsch") = _App.NetObjects.ArtData(intArt).Art_Deutsch
                drResults.Item("Art_Wissenschaftlich") = _App.NetObjects.ArtData(intArt).Art_Wissenschaftlich

                ' The state name is looked up again for every row, and the value is the same
                ' in all rows.
                strDummy1 = GetBundeslandName(_Bundesland)

                drResults.Item("Bundesland") = strDummy1

                ' TK25_gesamt and Quadranten_gesamt are the numbers selected for the state
                ' under the current mode, and they are the same in every row. The quadrant
                ' total includes quadrants whose sheet was not selected.
                drResults.Item("TK25_gesamt") = lstIntersectingMTBs.Count
                drResults.Item("Quadranten_gesamt") = lstIntersectingMTBQs.Count

                strDummy1 = "0"
                ' strDummy1 is a String, so the counts are turned into text and back. The
                ' Int32 columns convert a numeric string when it is assigned.
                If dctGesamtBeobachtungen1.ContainsKey(intArt) Then
                    strDummy1 = dctGesamtBeobachtungen1.Item(intArt)
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Beobachtungen") = CInt(strDummy1)

                strDummy1 = "0"
                ' Number of distinct points for the entry.
                If dctFundorte1.ContainsKey(intArt) Then
                    strDummy1 = dctFundorte1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                ' Fundorte is at least 1 for every listed entry, because each counted row also
                ' adds its point.
                drResults.Item("Fundorte") = CInt(strDummy1)

                strDummy1 = "0"
                If dctGefundeneMTB1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25") = strDummy1
                strDummy1 = "0"
                ' Belegte_Quadranten is at most four times Belegte_TK25, since every key is sheet
                ' * 10 plus a quadrant from 1 to 4.
                If dctGefundeneMTBQ1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten") = strDummy1

                strDummy1 = "0"
                ' Exact-period columns count only rows of their own period, so a sheet hit in two
                ' periods appears in both columns.
                If dctGefundeneMTB_zeitraum_1_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_1_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_1") = strDummy1
                strDummy1 = "0"
                ' Quadrant count for the same period, at most four for each sheet counted in
                ' Belegte_TK25_1.
                If dctGefundeneMTBQ_zeitraum_1_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_1_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_1") = strDummy1

                strDummy1 = "0"
                ' The header loop hides this column whenever _StartZeitraum2 is 0, whatever values
                ' it holds.
                If dctGefundeneMTB_zeitraum_2_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_2_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_2_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_2_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_2") = strDummy1

                strDummy1 = "0"
                ' Hidden by the header loop whenever _StartZeitraum3 is 0.
                If dctGefundeneMTB_zeitraum_3_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_3_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_3") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_3_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_3_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_3") = strDummy1

                strDummy1 = "0"
                ' Hidden by the header loop whenever _StartZeitraum4 is 0.
                If dctGefundeneMTB_zeitraum_4_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_4_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_4") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_4_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_4_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_4") = strDummy1

                strDummy1 = "0"
                ' Belegte_TK25_ab_1 never exceeds Belegte_TK25, because every row counted here is
                ' also in the overall sets.
                If dctGefundeneMTB_zeitraum_ab_1_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_ab_1_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_ab_1") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_ab_1_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_ab_1") = strDummy1

                strDummy1 = "0"
                ' ab_2 never exceeds ab_1, and ab_3 and ab_4 can only shrink further, since each
                ' holds a subset of the one before.
                If dctGefundeneMTB_zeitraum_ab_2_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_ab_2_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_ab_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_ab_2_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_ab_2") = strDummy1

                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_ab_3_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_ab_3_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_ab_3") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_ab_3_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_ab_3_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_ab_3") = strDummy1

                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_ab_4_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_ab_4_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_ab_4") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_ab_4_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_ab_4_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_ab_4") = strDummy1

                strDummy1 = "0"
                ' bis_1 shows the same numbers as the exact period-1 columns.
                If dctGefundeneMTB_zeitraum_bis_1_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_bis_1_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_bis_1") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_bis_1_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_bis_1_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_bis_1") = strDummy1

                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_bis_2_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_bis_2_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_bis_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_bis_2_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_bis_2_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_bis_2") = strDummy1

                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_bis_3_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_bis_3_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_bis_3") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_bis_3_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_bis_3") = strDummy1

                strDummy1 = "0"
                ' bis_4 shows the same numbers as ab_1, because both collect every row of periods
                ' 1 to 4.
                If dctGefundeneMTB_zeitraum_bis_4_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_bis_4_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_bis_4") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_bis_4_1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_bis_4") = strDummy1

                strDummy1 = "0"
                ' A sheet hit both with and without a year is counted here and in the dated
                ' columns, so these columns do not add up with the others.
                If dctGefundeneMTB_zeitraum_unbekannt1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_unbekannt1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_TK25_0") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_unbekannt1.ContainsKey(intArt) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_unbekannt1.Item(intArt).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Belegte_Quadranten_0") = strDummy1


                ' The row is added only after every column has been set.
                dtResults.Rows.Add(drResults)

            Next

        Else

            ' ElementAtOrDefault returns 0 for an empty key set, which selects the "keine
            ' Beobachtungsdaten vorhanden" branch below. All counts then come out as 0.
            intArtDummy = dctGesamtBeobachtungen1.Keys.ElementAtOrDefault(0)

            ' Three String columns: Spalte_1 holds labels, Spalte_2 sheet counts and Spalte_3
            ' quadrant counts.
            dtResults = New DataTable

            dtResults.Columns.Add(New DataColumn("Spalte_1", Type.GetType("System.String")))
            dtResults.Columns.Add(New DataColumn("Spalte_2", Type.GetType("System.String")))
            dtResults.Columns.Add(New DataColumn("Spalte_3", Type.GetType("System.String")))

            If intArtDummy > 0 Then

                ' Each line of the summary is one row, with its text in Spalte_1.
                drResults = dtResults.NewRow
                ' The summary uses Art_Wissenschaftlich_Autor, while the per-entry table uses
                ' Art_Wissenschaftlich.
                drResults.Item("Spalte_1") = _App.NetObjects.ArtData(intArtDummy).Art_Wissenschaftlich_Autor
                dtResults.Rows.Add(drResults)

                drResults = dtResults.NewRow
                drResults.Item("Spalte_1") = _App.NetObjects.ArtData(intArtDummy).Art_Deutsch
                dtResults.Rows.Add(drResults)

            Else

                drResults = dtResults.NewRow
                drResults.Item("Spalte_1") = "keine Beobachtungsdaten vorhanden"
                dtResults.Rows.Add(drResults)

            End If

            ' Rows without values act as blank separator lines in the summary.
            drResults = dtResults.NewRow
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow

            ' The state name follows the entry lines and one blank row.
            strDummy1 = GetBundeslandName(_Bundesland)

            drResults.Item("Spalte_1") = strDummy1

            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            dtResults.Rows.Add(drResults)

            ' State totals under the current mode; they do not depend on the entry.
            drResults = dtResults.NewRow
            drResults.Item("Spalte_1") = "TK25-Blätter gesamt"
            ' Assigned to a String column, the count is stored as its text.
            drResults.Item("Spalte_2") = lstIntersectingMTBs.Count
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            drResults.Item("Spalte_1") = "Quadranten gesamt"
            drResults.Item("Spalte_2") = lstIntersectingMTBQs.Count
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            strDummy1 = "0"
            ' Looked up under intArtDummy. With no entry, every lookup misses and each line shows
            ' 0.
            If dctFundorte1.ContainsKey(intArtDummy) Then
                strDummy1 = dctFundorte1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            ' Label and count go into separate columns of the same row.
            drResults.Item("Spalte_1") = "Anzahl verschiedene Fundorte"
            drResults.Item("Spalte_2") = strDummy1
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            strDummy1 = "0"
            If dctGefundeneMTB1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTB1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_1") = "belegte TK25-Blätter"
            drResults.Item("Spalte_2") = strDummy1
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            strDummy1 = "0"
            If dctGefundeneMTBQ1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTBQ1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_1") = "belegte Quadranten"
            drResults.Item("Spalte_2") = strDummy1
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            strDummy1 = "0"
            ' The number of rows can exceed the Fundorte line above when several rows share a
            ' point.
            If dctGesamtBeobachtungen1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGesamtBeobachtungen1.Item(intArtDummy)
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_1") = "Anzahl ausgewertete Beobachtungen"
            drResults.Item("Spalte_2") = strDummy1
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            dtResults.Rows.Add(drResults)

            ' Header row for the two count columns: Spalte_2 holds sheets and Spalte_3 holds
            ' quadrants.
            drResults = dtResults.NewRow
            drResults.Item("Spalte_2") = "MTB's"
            drResults.Item("Spalte_3") = "Quadranten"
            dtResults.Rows.Add(drResults)

            drResults = dtResults.NewRow
            ' Period k runs from its start year to the year before the next start, and the
            ' last used period runs to the current year. Example: starts 1980, 1990 and 2000
            ' give "1980 - 1989", "1990 - 1999" and "2000 - <current year>".
            If _StartZeitraum2 = 0 Then
                ' Now.Year is read while the row is built, so the end year of the label follows
                ' the clock at run time.
                drResults.Item("Spalte_1") = "Zeitraum 1 (" & _StartZeitraum1 & " - " & Now.Year & ")"
            Else
                ' Arithmetic binds tighter than &, so _StartZeitraum2 - 1 is computed first: a
                ' start of 1990 gives 1989, not the text "1990 - 1".
                drResults.Item("Spalte_1") = "Zeitraum 1 (" & _StartZeitraum1 & " - " & _StartZeitraum2 - 1 & ")"
            End If
            strDummy1 = "0"
            If dctGefundeneMTB_zeitraum_1_1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTB_zeitraum_1_1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            ' Spalte_2 gets the sheet count and Spalte_3 the quadrant count, in line with the
            ' header row just added.
            drResults.Item("Spalte_2") = strDummy1
            strDummy1 = "0"
            If dctGefundeneMTBQ_zeitraum_1_1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTBQ_zeitraum_1_1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_3") = strDummy1
            dtResults.Rows.Add(drResults)

            ' Rows for periods 2 to 4 only appear when their start year is set.
            If _StartZeitraum2 > 0 Then
                drResults = dtResults.NewRow
                ' Period 2 ends the year before period 3 starts, or at the current year when there
                ' are only two start years.
                If _StartZeitraum3 = 0 Then
                    drResults.Item("Spalte_1") = "Zeitraum 2 (" & _StartZeitraum2 & " - " & Now.Year & ")"
                Else
                    drResults.Item("Spalte_1") = "Zeitraum 2 (" & _StartZeitraum2 & " - " & _StartZeitraum3 - 1 & ")"
                End If
                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_2_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_2_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_2_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_2_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            ' Shown only when there are at least three distinct start years.
            If _StartZeitraum3 > 0 Then
                drResults = dtResults.NewRow
                If _StartZeitraum4 = 0 Then
                    drResults.Item("Spalte_1") = "Zeitraum 3 (" & _StartZeitraum3 & " - " & Now.Year & ")"
                Else
                    drResults.Item("Spalte_1") = "Zeitraum 3 (" & _StartZeitraum3 & " - " & _StartZeitraum4 - 1 & ")"
                End If
                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_3_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_3_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_3_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_3_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            If _StartZeitraum4 > 0 Then
                drResults = dtResults.NewRow

                ' Period 4 is always the last one, so its range always ends at the current
                ' year.
                drResults.Item("Spalte_1") = "Zeitraum 4 (" & _StartZeitraum4 & " - " & Now.Year & ")"

                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_4_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_4_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_4_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_4_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            drResults = dtResults.NewRow
            dtResults.Rows.Add(drResults)

            ' Cumulative "since" rows: the label shows only the start year, while the counts
            ' include all later periods.
            drResults = dtResults.NewRow
            ' _StartZeitraum1 is always above 0 here, because an empty start-year set returned
            ' earlier, so this row is always present.
            drResults.Item("Spalte_1") = "Zeitraum 1 (seit " & _StartZeitraum1 & ")"
            strDummy1 = "0"
            If dctGefundeneMTB_zeitraum_ab_1_1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTB_zeitraum_ab_1_1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_2") = strDummy1
            strDummy1 = "0"
            If dctGefundeneMTBQ_zeitraum_ab_1_1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTBQ_zeitraum_ab_1_1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_3") = strDummy1
            dtResults.Rows.Add(drResults)

            If _StartZeitraum2 > 0 Then
                drResults = dtResults.NewRow
                ' Example: with starts 1980 and 1990 this reads "Zeitraum 2 (seit 1990)" and
                ' counts rows of periods 2, 3 and 4.
                drResults.Item("Spalte_1") = "Zeitraum 2 (seit " & _StartZeitraum2 & ")"
                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_ab_2_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_ab_2_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_ab_2_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_ab_2_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            If _StartZeitraum3 > 0 Then
                drResults = dtResults.NewRow
                drResults.Item("Spalte_1") = "Zeitraum 3 (seit " & _StartZeitraum3 & ")"
                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_ab_3_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_ab_3_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_ab_3_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_ab_3_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            If _StartZeitraum4 > 0 Then
                drResults = dtResults.NewRow
                drResults.Item("Spalte_1") = "Zeitraum 4 (seit " & _StartZeitraum4 & ")"
                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_ab_4_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_ab_4_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_ab_4_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_ab_4_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            drResults = dtResults.NewRow
            dtResults.Rows.Add(drResults)

            ' Cumulative "up to" rows: every label starts at _StartZeitraum1 and ends where
            ' period k ends, so it spans periods 1 to k.
            drResults = dtResults.NewRow

            ' The label repeats the period-1 label, and the counts equal the exact period-1
            ' counts.
            If _StartZeitraum2 = 0 Then
                drResults.Item("Spalte_1") = "Zeitraum 1 (" & _StartZeitraum1 & " - " & Now.Year & ")"
            Else
                drResults.Item("Spalte_1") = "Zeitraum 1 (" & _StartZeitraum1 & " - " & _StartZeitraum2 - 1 & ")"
            End If
            strDummy1 = "0"
            If dctGefundeneMTB_zeitraum_bis_1_1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTB_zeitraum_bis_1_1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_2") = strDummy1
            strDummy1 = "0"
            If dctGefundeneMTBQ_zeitraum_bis_1_1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTBQ_zeitraum_bis_1_1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_3") = strDummy1
            dtResults.Rows.Add(drResults)

            If _StartZeitraum2 > 0 Then
                drResults = dtResults.NewRow
                If _StartZeitraum3 = 0 Then
                    ' Labelled Zeitraum 2 but spanning from the first start year. Example: starts
                    ' 1980, 1990 and 2000 give "Zeitraum 2 (1980 - 1999)".
                    drResults.Item("Spalte_1") = "Zeitraum 2 (" & _StartZeitraum1 & " - " & Now.Year & ")"
                Else
                    drResults.Item("Spalte_1") = "Zeitraum 2 (" & _StartZeitraum1 & " - " & _StartZeitraum3 - 1 & ")"
                End If
                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_bis_2_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_bis_2_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_bis_2_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_bis_2_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            If _StartZeitraum3 > 0 Then
                drResults = dtResults.NewRow
                If _StartZeitraum4 = 0 Then
                    ' Same rule one period further: with four start years the range ends the year
                    ' before _StartZeitraum4, otherwise at the current year.
                    drResults.Item("Spalte_1") = "Zeitraum 3 (" & _StartZeitraum1 & " - " & Now.Year & ")"
                Else
                    drResults.Item("Spalte_1") = "Zeitraum 3 (" & _StartZeitraum1 & " - " & _StartZeitraum4 - 1 & ")"
                End If
                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_bis_3_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_bis_3_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_bis_3_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_bis_3_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            If _StartZeitraum4 > 0 Then
                drResults = dtResults.NewRow

                ' Up to period 4 covers every dated period, from _StartZeitraum1 to the
                ' current year.
                drResults.Item("Spalte_1") = "Zeitraum 4 (" & _StartZeitraum1 & " - " & Now.Year & ")"

                strDummy1 = "0"
                If dctGefundeneMTB_zeitraum_bis_4_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTB_zeitraum_bis_4_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_2") = strDummy1
                strDummy1 = "0"
                If dctGefundeneMTBQ_zeitraum_bis_4_1.ContainsKey(intArtDummy) Then
                    strDummy1 = dctGefundeneMTBQ_zeitraum_bis_4_1.Item(intArtDummy).Count
                End If
                If Not IsNumber(strDummy1) Then
                    strDummy1 = "0"
                End If
                drResults.Item("Spalte_3") = strDummy1
                dtResults.Rows.Add(drResults)
            End If

            drResults = dtResults.NewRow
            dtResults.Rows.Add(drResults)

            ' Rows of period 0, which appear in none of the since or up-to rows.
            drResults = dtResults.NewRow
            ' Only period-0 rows are listed here. Rows whose period matched no Case appear only in
            ' the overall lines.
            drResults.Item("Spalte_1") = "ohne Datum"
            strDummy1 = "0"
            If dctGefundeneMTB_zeitraum_unbekannt1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTB_zeitraum_unbekannt1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_2") = strDummy1
            strDummy1 = "0"
            If dctGefundeneMTBQ_zeitraum_unbekannt1.ContainsKey(intArtDummy) Then
                strDummy1 = dctGefundeneMTBQ_zeitraum_unbekannt1.Item(intArtDummy).Count
            End If
            If Not IsNumber(strDummy1) Then
                strDummy1 = "0"
            End If
            drResults.Item("Spalte_3") = strDummy1
            dtResults.Rows.Add(drResults)

        End If

        ' The progress window is closed before the grid is filled.
        _Progress?.CloseProgress()
        ' Cleared, so the later ?. call finds no window.
        _Progress = Nothing

        ' Column headers and visibility are adjusted after FillGrid, because the loop below
        ' works on the columns of GridGroupingControl.TableDescriptor.
        FillGrid(dtResults, False, False, Nothing)

        ' Names are compared in lower case on both sides, so the match does not depend on how
        ' the column names are cased. Columns for a period whose start is 0 are removed from
        ' the visible columns. Period 1, the totals and the period-0 columns always stay
        ' visible.
        For Each gcItem As GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns

            ' Each run builds only one layout. The per-entry table matches the Belegte cases and
            ' never the Spalte ones; the summary does the reverse.
            Select Case gcItem.Name.Trim.ToLower
                ' The overall columns get plain headers with no year range.
                Case "Belegte_TK25".Trim.ToLower
                    gcItem.HeaderText = "Belegte TK25"
                Case "Belegte_Quadranten".Trim.ToLower
                    gcItem.HeaderText = "Belegte Quadranten"
                ' Header ranges follow the same rule as the summary labels: they end the year
                ' before the next start, or at the current year for the last used period.
                Case "Belegte_TK25_1".Trim.ToLower
                    If _StartZeitraum2 = 0 Then
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & _StartZeitraum2 - 1 & ")"
                    End If
                Case "Belegte_TK25_2".Trim.ToLower
                    ' The header text is set even when the column is hidden just below; hiding
                    ' does not depend on the text.
                    If _StartZeitraum3 = 0 Then
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum2 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum2 & " - " & _StartZeitraum3 - 1 & ")"
                    End If
                    If _StartZeitraum2 = 0 Then
                        ' VisibleColumns is a different collection from the Columns being
                        ' enumerated, so removing an entry from it does not disturb this loop.
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_3".Trim.ToLower
                    If _StartZeitraum4 = 0 Then
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum3 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum3 & " - " & _StartZeitraum4 - 1 & ")"
                    End If
                    If _StartZeitraum3 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_4".Trim.ToLower
                    ' Period 4 is the last one, so its range always ends at the current year. When
                    ' _StartZeitraum4 is 0 the text starts at 0, but the column is hidden right
                    ' after.
                    gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum4 & " - " & Now.Year & ")"
                    If _StartZeitraum4 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_ab_1".Trim.ToLower
                    ' Never hidden, because _StartZeitraum1 is always set at this point.
                    gcItem.HeaderText = "Belegte TK25 (seit " & _StartZeitraum1 & ")"
                Case "Belegte_TK25_ab_2".Trim.ToLower
                    ' Example: a start of 1990 gives "Belegte TK25 (seit 1990)".
                    gcItem.HeaderText = "Belegte TK25 (seit " & _StartZeitraum2 & ")"
                    If _StartZeitraum2 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_ab_3".Trim.ToLower
                    ' Same pattern: text first, then the column is hidden when its period is
                    ' unused.
                    gcItem.HeaderText = "Belegte TK25 (seit " & _StartZeitraum3 & ")"
                    If _StartZeitraum3 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_ab_4".Trim.ToLower
                    gcItem.HeaderText = "Belegte TK25 (seit " & _StartZeitraum4 & ")"
                    If _StartZeitraum4 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                ' "bis" headers start at _StartZeitraum1 because these columns are cumulative
                ' from the first period.
                Case "Belegte_TK25_bis_1".Trim.ToLower
                    If _StartZeitraum2 = 0 Then
                        ' Same header as Belegte_TK25_1, in line with the equal counts of the two
                        ' columns.
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & _StartZeitraum2 - 1 & ")"
                    End If
                Case "Belegte_TK25_bis_2".Trim.ToLower
                    ' Example: with starts 1980 and 1990 and no third period, this reads "Belegte
                    ' TK25 (1980 - <current year>)".
                    If _StartZeitraum3 = 0 Then
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & _StartZeitraum3 - 1 & ")"
                    End If
                    If _StartZeitraum2 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_bis_3".Trim.ToLower
                    If _StartZeitraum4 = 0 Then
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & _StartZeitraum4 - 1 & ")"
                    End If
                    If _StartZeitraum3 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_bis_4".Trim.ToLower
                    gcItem.HeaderText = "Belegte TK25 (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    If _StartZeitraum4 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_TK25_0".Trim.ToLower
                    ' Period-0 columns are never hidden, even when every entry has 0 there.
                    gcItem.HeaderText = "Belegte TK25 (ohne Datum)"

                Case "Belegte_Quadranten_1".Trim.ToLower
                    ' Quadrant headers follow the same year rules and hiding conditions as the
                    ' matching sheet headers above.
                    If _StartZeitraum2 = 0 Then
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & _StartZeitraum2 - 1 & ")"
                    End If
                Case "Belegte_Quadranten_2".Trim.ToLower
                    If _StartZeitraum3 = 0 Then
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum2 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum2 & " - " & _StartZeitraum3 - 1 & ")"
                    End If
                    If _StartZeitraum2 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_3".Trim.ToLower
                    If _StartZeitraum4 = 0 Then
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum3 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum3 & " - " & _StartZeitraum4 - 1 & ")"
                    End If
                    If _StartZeitraum3 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_4".Trim.ToLower
                    gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum4 & " - " & Now.Year & ")"
                    If _StartZeitraum4 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_ab_1".Trim.ToLower
                    ' Never hidden, like its sheet counterpart.
                    gcItem.HeaderText = "Belegte Quadranten (seit " & _StartZeitraum1 & ")"
                Case "Belegte_Quadranten_ab_2".Trim.ToLower
                    gcItem.HeaderText = "Belegte Quadranten (seit " & _StartZeitraum2 & ")"
                    If _StartZeitraum2 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_ab_3".Trim.ToLower
                    gcItem.HeaderText = "Belegte Quadranten (seit " & _StartZeitraum3 & ")"
                    If _StartZeitraum3 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_ab_4".Trim.ToLower
                    gcItem.HeaderText = "Belegte Quadranten (seit " & _StartZeitraum4 & ")"
                    If _StartZeitraum4 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_bis_1".Trim.ToLower
                    If _StartZeitraum2 = 0 Then
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & _StartZeitraum2 - 1 & ")"
                    End If
                Case "Belegte_Quadranten_bis_2".Trim.ToLower
                    If _StartZeitraum3 = 0 Then
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & _StartZeitraum3 - 1 & ")"
                    End If
                    If _StartZeitraum2 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_bis_3".Trim.ToLower
                    If _StartZeitraum4 = 0 Then
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    Else
                        gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & _StartZeitraum4 - 1 & ")"
                    End If
                    If _StartZeitraum3 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_bis_4".Trim.ToLower
                    ' Spans from the first start year to the current year, like
                    ' Belegte_TK25_bis_4.
                    gcItem.HeaderText = "Belegte Quadranten (" & _StartZeitraum1 & " - " & Now.Year & ")"
                    If _StartZeitraum4 = 0 Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Remove(gcItem.Name)
                    End If
                Case "Belegte_Quadranten_0".Trim.ToLower
                    gcItem.HeaderText = "Belegte Quadranten (ohne Datum)"
                ' Spalte columns exist only in the summary layout; their headers are blank and
                ' their widths are fixed.
                Case "Spalte_1".Trim.ToLower
                    ' A single space keeps the header cell blank. Spalte_1 is wider because it
                    ' carries the labels.
                    gcItem.HeaderText = " "
                    gcItem.Width = 300
                ' Both count columns share one width.
                Case "Spalte_2".Trim.ToLower, "Spalte_3".Trim.ToLower
                    gcItem.HeaderText = " "
                    gcItem.Width = 70
            End Select
        Next

        _Progress?.CloseProgress()
        _Progress = Nothing

        ' Ends the grid update so the changed headers and hidden columns are drawn.
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()

        ' SelectRow(0) is only called when the grid has rows.
        If GridGroupingControl.TableModel.RowCount > 0 Then
            GridGroupingControl.SelectRow(0)
        End If

        GridGroupingControl.Refresh()
        ' True is returned only here, after the grid has been filled; every earlier exit returns
        ' False before FillGrid is reached.
        Return True

    End Function

End Class
