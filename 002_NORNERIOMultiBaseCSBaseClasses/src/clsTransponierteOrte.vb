' Turns observation records into a point FeatureSet with one row per place and species, spreading
' each year's observation values over year-suffixed columns. FillOrte runs first: it queries
' tblDaten in batches and collects, per normalized place GUID, the species IDs and their
' observation IDs, while tracking the earliest and latest year found. GetFeatureSet then builds
' the columns from ShapeFieldList and that year range, loads place and observation data batch by
' batch, and adds a projected point per place and species, whose attributes WriteData_Ort,
' WriteData_Art and WriteData_Beobachtungen fill. Both phases poll CancelQuestioned and report
' through the three events.
Imports System.Text
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries

''' <summary>
''' Holds the collected places between FillOrte and GetFeatureSet. Repeated FillOrte calls add to
''' the same dictionary and year bounds, so a second call merges with the first; only Dispose clears
''' the dictionary.
''' </summary>
Public Class clsTransponierteOrte

#Region "Classlevel-Member"
    ''' <summary>
    ''' Place GUID, normalized by FormatGUID_Std, mapped to species ID and then to the distinct
    ''' observation IDs of that species at that place. FillOrteInt writes it and AddOrteToFeatureSet
    ''' reads it, both normalizing with FormatGUID_Std so the keys match. Each place-species pair
    ''' yields at most one feature.
    ''' </summary>
    Private _GUID_Ort_Daten As New Dictionary(Of String, Dictionary(Of Integer, List(Of Integer)))
    ''' <summary>
    ''' Created anew by each GetFeatureSet call and returned from it, so the caller holds this same
    ''' object; Dispose disposes it.
    ''' </summary>
    Private _FeatureSet_Points As FeatureSet = Nothing
    ''' <summary>
    ''' Maps a ShapeFieldName, with the year appended for per-year fields, to the column name
    ''' actually created. AddFieldsToFeatureSet fills it with Dictionary.Add and GetFeatureSet
    ''' clears it first, so each key can be added only once per build.
    ''' </summary>
    Private _FieldNames As New Dictionary(Of String, String)
    ''' <summary>
    ''' Observation loader for the current batch of places; AddOrtToFeatureSet fetches rows from it
    ''' through GetDataRows and WriteData_Beobachtungen reads its Details.
    ''' </summary>
    Private _Beobachtungen As clsBeobachtungen = Nothing
    ''' <summary>
    ''' Place loader for the current batch, given a new WhereClause and reset per batch in
    ''' GetFeatureSet; also the source of place details and place types.
    ''' </summary>
    Private _Orte As clsOrte = Nothing
    ''' <summary>
    ''' Lowest nonzero year seen in the loaded rows, lowered further to JahrVon when that is
    ''' earlier. With _JahrBis_Daten it fixes the inclusive year range for which per-year columns
    ''' are created and filled.
    ''' </summary>
    Private _JahrVon_Daten As Integer = 0
    ''' <summary>
    ''' Highest year seen, raised to JahrBis when that is later. Both bounds start at 0 and are
    ''' first set from the first stored row.
    ''' </summary>
    Private _JahrBis_Daten As Integer = 0
    ''' <summary>
    ''' Number of places written by GetFeatureSet, reset at its start and passed to
    ''' PerformProgressStep.
    ''' </summary>
    Private _NumWorkDone As Integer = 0

#End Region 'Classlevel-Member

#Region "Events"
    ''' <summary>
    ''' Raised with a running count: by FillOrte once per observation GUID handled, by
    ''' AddOrteToFeatureSet once per place written, so the two phases count different things.
    ''' </summary>
    Public Event PerformProgressStep(ByVal NumWorkDone As Integer)

    ''' <summary>
    ''' Carries failure messages from FillOrte, FillOrteInt and the per-field writes in
    ''' WriteData_Ort; the other private steps swallow their exceptions without raising it.
    ''' </summary>
    Public Event LogError(ByVal ErrMsg As String)

    ''' <summary>
    ''' Reports the number of GUIDs at the start of a GUID-driven FillOrte and each cancellation
    ''' noticed by FillOrte or FillOrteInt.
    ''' </summary>
    Public Event LogAction(ByVal Action As String)
#End Region 'Events

#Region "Properties"
    ''' <summary>
    ''' Observation GUIDs to export; when the collection is empty FillOrte queries with WhereClause
    ''' instead. Left Nothing, FillOrte replaces it with a new collection.
    ''' </summary>
    Public Property GUIDsDaten As clsGUIDCollection = Nothing

    Public Property Application As clsApplication = Nothing

    ''' <summary>
    ''' Target coordinate system code. At 4326 the WGS84 coordinates are used as they are; any other
    ''' value sends each point through ProjectPoint and also selects the coordinate system whose
    ''' HasDecimals decides integer coordinate columns.
    ''' </summary>
    Public Property EPSG As Integer = 4326

    ''' <summary>
    ''' Must be set before GetFeatureSet. Its order fixes column order within each group, and its
    ''' IsVisible and IsStandardField flags decide which fields get columns and values.
    ''' </summary>
    Public Property ShapeFieldList As clsShapeFieldList

    ''' <summary>
    ''' 0 means no lower bound. Bounds are inclusive: the queries use Jahr &gt; JahrVon - 1, so
    ''' JahrVon 2000 becomes Jahr &gt; 1999.
    ''' </summary>
    Public Property JahrVon As Integer = 0

    ''' <summary>
    ''' 0 means no upper bound; JahrBis 2010 becomes Jahr &lt; 2011.
    ''' </summary>
    Public Property JahrBis As Integer = 0

    ''' <summary>
    ''' Polled while loading and building; once True, FillOrte returns False and GetFeatureSet
    ''' returns Nothing at the next check. Nothing in this class sets it back to False.
    ''' </summary>
    Public Property CancelQuestioned As Boolean = False

    ''' <summary>
    ''' True names columns by ShapeFieldName with the year appended directly; False names them by
    ''' DataColumnFieldName with an underscore before the year. The _FieldNames keys are the same in
    ''' both modes.
    ''' </summary>
    Public Property UseShapeFieldNames As Boolean = True

    ''' <summary>
    ''' SQL condition used only when GUIDsDaten is empty; it is inserted as written, wrapped in
    ''' parentheses, and ANDed with the year bounds.
    ''' </summary>
    Public Property WhereClause As String = ""

    ''' <summary>
    ''' Number of distinct places collected so far; meaningful after FillOrte and the total that
    ''' NumWorkDone counts toward during GetFeatureSet.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _GUID_Ort_Daten.Count
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property
#End Region 'Properties

#Region "Public-Methoden"
    ''' <summary>
    ''' Application supplies the database connection, query limits and NetObjects helpers used by
    ''' every later call.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Collects the places of the selected observations into _GUID_Ort_Daten and returns True on
    ''' success, including when no rows match. A failed query, a failed FillOrteInt, an exception or
    ''' cancellation returns False, and rows already merged from earlier batches stay in the
    ''' dictionary.
    ''' </summary>
    Public Function FillOrte() As Boolean
        Dim sbWhereClause As Text.StringBuilder = New Text.StringBuilder
        Dim oDataset As DataSet
        Dim strQuery As String = ""
        Dim numBefore As Integer = 0

        Try
            If GUIDsDaten Is Nothing Then GUIDsDaten = New clsGUIDCollection(Application)

            If GUIDsDaten.Count > 0 Then
                RaiseEvent LogAction("FillOrte: " & GUIDsDaten.Count & " Beobachtungen")
                For intK As Integer = 0 To GUIDsDaten.Count - 1
                    If sbWhereClause.ToString.Trim = "" Then
                        ' The first GUID of a batch goes in without a leading comma; an empty
                        ' buffer marks the start of a batch.
                        sbWhereClause.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDsDaten.Item(intK), Application.Database.OLEDBConnection, ",", True))
                    Else
                        sbWhereClause.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDsDaten.Item(intK), Application.Database.OLEDBConnection, ",", True))
                    End If

                    ' A query runs once the text is longer than MaxQueryLength or at the last
                    ' GUID. The length check follows the append, so a batch can overrun the limit
                    ' by one GUID. If each formatted GUID took 40 characters and the limit were
                    ' 1000, a query would run after every 25 GUIDs and once more for the
                    ' remainder.
                    If sbWhereClause.ToString.Length > Application.Database.MaxQueryLength Or intK = GUIDsDaten.Count - 1 Then
                        ' Year filter variants: both bounds, upper only, lower only, or none. Rows
                        ' without a place GUID are excluded in every variant.
                        If JahrVon > 0 And JahrBis > 0 Then
                            strQuery = "SELECT GUID_Ort AS GUID_Ort, ID_Art AS ID_Art, ID_Daten AS ID_Daten, Jahr AS Jahr FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sbWhereClause.ToString & ") AND NOT tblDaten.GUID_Ort IS NULL AND tblDaten.Jahr > " & (JahrVon - 1) & " AND tblDaten.Jahr < " & (JahrBis + 1)
                        ElseIf JahrBis > 0 Then
                            strQuery = "SELECT GUID_Ort AS GUID_Ort, ID_Art AS ID_Art, ID_Daten AS ID_Daten, Jahr AS Jahr FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sbWhereClause.ToString & ") AND NOT tblDaten.GUID_Ort IS NULL AND tblDaten.Jahr < " & (JahrBis + 1)
                        ElseIf JahrVon > 0 Then
                            strQuery = "SELECT GUID_Ort AS GUID_Ort, ID_Art AS ID_Art, ID_Daten AS ID_Daten, Jahr AS Jahr FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sbWhereClause.ToString & ") AND NOT tblDaten.GUID_Ort IS NULL AND tblDaten.Jahr > " & (JahrVon - 1)
                        Else
                            strQuery = "SELECT GUID_Ort AS GUID_Ort, ID_Art AS ID_Art, ID_Daten AS ID_Daten, Jahr AS Jahr FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sbWhereClause.ToString & ") AND NOT tblDaten.GUID_Ort IS NULL"
                        End If

                        oDataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strQuery, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                        ' Cleared right after the query so the next GUID starts a new IN list.
                        sbWhereClause.Clear()
                        If oDataset Is Nothing Then
                            RaiseEvent LogError("FillOrte: GetDataset nicht erfolgreich. (" & strQuery & ")")
                            Return False
                        Else
                            ' An empty batch jumps straight to the next GUID, which also skips the
                            ' cancel check and the progress step for this GUID.
                            If oDataset.Tables(0).Rows.Count = 0 Then
                                Continue For
                            Else
                                If FillOrteInt(oDataset) = False Then
                                    RaiseEvent LogError("FillOrte: FillOrteInt nicht erfolgreich.")
                                    Return False
                                End If

                                oDataset.Dispose()
                                oDataset = Nothing
                            End If
                        End If
                    End If

                    If CancelQuestioned Then
                        RaiseEvent LogAction("Abbruch angefordert")
                        Return False
                    End If

                    ' Progress counts GUIDs, not batches, so it climbs toward GUIDsDaten.Count.
                    numBefore += 1
                    RaiseEvent PerformProgressStep(numBefore)
                Next

                ' Widens the found year range to the requested bounds so every requested year gets
                ' a column, even years without data; it never narrows the range. Data years 2005
                ' to 2008 with JahrVon 2000 and JahrBis 2010 give columns for 2000 to 2010.
                If JahrVon > 0 Then
                    If _JahrVon_Daten > JahrVon Then
                        _JahrVon_Daten = JahrVon
                    End If
                End If

                If JahrBis > 0 Then
                    If _JahrBis_Daten < JahrBis Then
                        _JahrBis_Daten = JahrBis
                    End If
                End If

                Return True
            Else
                ' Without GUIDs the whole selection comes from WhereClause and the year bounds in
                ' one unbatched query; with neither, every row of tblDaten is read.
                sbWhereClause.Clear()
                If WhereClause.Trim <> "" Then
                    sbWhereClause.Append("(" & WhereClause & ")")
                End If

                If JahrVon > 0 Then
                    If sbWhereClause.Length > 0 Then sbWhereClause.Append(" AND ")
                    sbWhereClause.Append("tblDaten.Jahr > " & (JahrVon - 1))
                End If

                If JahrBis > 0 Then
                    If sbWhereClause.Length > 0 Then sbWhereClause.Append(" AND ")
                    sbWhereClause.Append("tblDaten.Jahr < " & (JahrBis + 1))
                End If

                If sbWhereClause.Length > 0 Then
                    strQuery = "SELECT GUID_Ort AS GUID_Ort, ID_Art AS ID_Art, ID_Daten AS ID_Daten, Jahr AS Jahr FROM tblDaten WHERE " & sbWhereClause.ToString
                Else
                    strQuery = "SELECT GUID_Ort AS GUID_Ort, ID_Art AS ID_Art, ID_Daten AS ID_Daten, Jahr AS Jahr FROM tblDaten"
                End If

                ' Unlike the batched branch, this query does not exclude rows without a place
                ' GUID; FillOrteInt skips them instead.
                oDataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strQuery, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                sbWhereClause.Clear()
                If oDataset Is Nothing Then
                    RaiseEvent LogError("FillOrte: GetDataset nicht erfolgreich. (" & strQuery & ")")
                    Return False
                Else
                    ' No matching rows counts as success, and the year widening below is then
                    ' skipped.
                    If oDataset.Tables(0).Rows.Count = 0 Then
                        Return True
                    Else
                        If FillOrteInt(oDataset) = False Then
                            RaiseEvent LogError("FillOrte: FillOrteInt nicht erfolgreich.")
                            Return False
                        End If

                        oDataset.Dispose()
                        oDataset = Nothing
                    End If
                End If

                ' Same widening as in the batched branch.
                If JahrVon > 0 Then
                    If _JahrVon_Daten > JahrVon Then
                        _JahrVon_Daten = JahrVon
                    End If
                End If

                If JahrBis > 0 Then
                    If _JahrBis_Daten < JahrBis Then
                        _JahrBis_Daten = JahrBis
                    End If
                End If

                Return True
            End If
        Catch ex As Exception
            RaiseEvent LogError("FillOrte: Fehler: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Merges the rows of one result set into _GUID_Ort_Daten and extends the year bounds. Rows
    ''' with a blank place GUID or a missing or zero species or observation ID are skipped. Returns
    ''' False on an exception or on cancellation, which FillOrte then reports as a failure.
    ''' </summary>
    Private Function FillOrteInt(ByVal oDataset As DataSet) As Boolean
        Dim strGUID_Ort As String
        Dim oDic_ArtData As Dictionary(Of Integer, List(Of Integer))
        Dim oList_Daten As List(Of Integer)

        Try
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ' Normalized with FormatGUID_Std so one place written in different notations lands
                ' under a single key.
                strGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Ort"), "").ToString.Trim)
                If strGUID_Ort.Trim = "" Then
                    Continue For
                Else
                    ' Null IDs read as 0 through NZ, so missing and zero IDs are rejected alike
                    ' before anything is stored.
                    If CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), 0)) = 0 Then Continue For
                    If CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Daten"), 0)) = 0 Then Continue For

                    ' The existing inner dictionary, and below the existing list, is taken out,
                    ' updated and added back; the Remove before each Add keeps Dictionary.Add from
                    ' throwing on the existing key.
                    If _GUID_Ort_Daten.ContainsKey(strGUID_Ort) = False Then
                        oDic_ArtData = New Dictionary(Of Integer, List(Of Integer))
                    Else
                        oDic_ArtData = _GUID_Ort_Daten(strGUID_Ort)
                        _GUID_Ort_Daten.Remove(strGUID_Ort)
                    End If

                    If oDic_ArtData.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), 0))) = False Then
                        oList_Daten = New List(Of Integer)
                    Else
                        oList_Daten = oDic_ArtData(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), 0)))
                        oDic_ArtData.Remove(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), 0)))
                    End If

                    ' An observation ID already listed for this place and species is not added
                    ' again, so overlapping batches or repeated FillOrte calls do not duplicate
                    ' it.
                    If oList_Daten.Contains(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Daten"), 0))) = False Then oList_Daten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Daten"), 0)))
                    oDic_ArtData.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), 0)), oList_Daten)
                    _GUID_Ort_Daten.Add(strGUID_Ort, oDic_ArtData)

                    ' While a bound is 0 the current row sets it; later rows only extend it. A
                    ' null year reads as 0 and never lowers the minimum. Rows with years 0, 2003
                    ' and 1999 give 0/0, then 2003/2003, then 1999/2003.
                    If _JahrVon_Daten = 0 Then _JahrVon_Daten = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0))
                    If _JahrBis_Daten = 0 Then _JahrBis_Daten = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0))
                    If CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0)) <> 0 AndAlso CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0)) < _JahrVon_Daten Then _JahrVon_Daten = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0))
                    If CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0)) > _JahrBis_Daten Then _JahrBis_Daten = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0))

                    ' Cancellation is checked per row, not only per batch.
                    If CancelQuestioned Then
                        RaiseEvent LogAction("Abbruch angefordert")
                        Return False
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            RaiseEvent LogError("FillOrteInt: Fehler: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds and returns the point FeatureSet from the places collected by FillOrte, which must
    ''' run first because its year range sizes the columns. Counter, loaders, feature set and column
    ''' map from any earlier call are replaced. Returns Nothing on cancellation or when a batch
    ''' fails; an empty collection yields a feature set with columns and no features.
    ''' </summary>
    Public Function GetFeatureSet() As FeatureSet
        Dim sbWhereClause As New Text.StringBuilder

        _NumWorkDone = 0
        _Orte = New clsOrte(Application)
        _Beobachtungen = New clsBeobachtungen(Application)
        _FeatureSet_Points = New FeatureSet(FeatureType.Point)
        _FieldNames.Clear()
        ' Columns and _FieldNames entries must exist before any feature is written; the writers
        ' skip every field that has no entry in _FieldNames.
        AddFieldsToFeatureSet()

        For intCount As Integer = 0 To _GUID_Ort_Daten.Count - 1
            ' Cancellation is checked once per place key.
            If CancelQuestioned Then Return Nothing

            If sbWhereClause.ToString.Trim = "" Then
                sbWhereClause.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort_Daten.Keys(intCount), Application.Database.OLEDBConnection, ",", True))
            Else
                sbWhereClause.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort_Daten.Keys(intCount), Application.Database.OLEDBConnection, ",", True))
            End If

            ' Same batching as in FillOrte: the query runs once the text passes MaxQueryLength, or
            ' at the last key.
            If sbWhereClause.ToString.Length > Application.Database.MaxQueryLength Or intCount = _GUID_Ort_Daten.Count - 1 Then
                ' The place loader filters tblGeometrie and the observation loader tblDaten by the
                ' same GUID list, and each is reset only after its WhereClause and DatasetTyp are
                ' set.
                _Orte.WhereClause = "tblGeometrie.GUID_Ort IN (" & sbWhereClause.ToString & ")"
                _Orte.DatasetTyp = clsOrte.eDatasetTyp.tblOrte
                _Orte.Reset()
                _Beobachtungen.WhereClause = "tblDaten.GUID_Ort IN (" & sbWhereClause.ToString & ")"
                _Beobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoins
                _Beobachtungen.Reset()

                If AddOrteToFeatureSet() = False Then
                    Return Nothing
                End If
                ' Cleared only after a successful batch; a failed one has already returned.
                sbWhereClause.Clear()
            End If
        Next

        ' Dispose disposes this same object, so the caller must not use it after Dispose.
        Return _FeatureSet_Points
    End Function

    ''' <summary>
    ''' Walks the place rows of the current batch and adds one feature per species recorded for the
    ''' place. Places without a GUID, not in _GUID_Ort_Daten, or without species are skipped and not
    ''' counted. The result of each AddOrtToFeatureSet is ignored, so a place whose point cannot be
    ''' built still counts toward progress. Any exception returns False without logging, which makes
    ''' GetFeatureSet return Nothing.
    ''' </summary>
    Private Function AddOrteToFeatureSet() As Boolean
        Dim sbWhereParam As String

        Try
            For Each oRow_Ort As DataRow In _Orte.Dataset.Tables(0).Rows
                If CancelQuestioned Then
                    Return False
                End If

                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item("GUID_Ort"), "").ToString.Trim = "" Then
                    Continue For
                Else
                    ' Normalized the same way as in FillOrteInt so the lookup finds the key.
                    sbWhereParam = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item("GUID_Ort"), "").ToString.Trim)
                    If _GUID_Ort_Daten.ContainsKey(sbWhereParam) = False Then Continue For
                    Dim oDic_ArtData As Dictionary(Of Integer, List(Of Integer)) = _GUID_Ort_Daten(sbWhereParam)
                    If oDic_ArtData.Count = 0 Then
                        Continue For
                    Else
                        For Each intIDArt As Integer In oDic_ArtData.Keys
                            AddOrtToFeatureSet(oRow_Ort, intIDArt, oDic_ArtData.Item(intIDArt))
                        Next
                    End If

                    ' Progress counts places, on the same scale as NumToWork.
                    _NumWorkDone += 1
                    RaiseEvent PerformProgressStep(_NumWorkDone)
                End If
            Next

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one point for one place and species and writes its attributes. Returns False without
    ''' adding a feature when both WGS84 coordinates are 0, when there are no observation IDs, or
    ''' when projection fails. Only the observation rows whose IDs were collected for this species
    ''' are used; then come place fields, species fields and, for every year of the range, the
    ''' per-year observation fields.
    ''' </summary>
    Private Function AddOrtToFeatureSet(ByVal oRow_Ort As DataRow, ByVal ID_Art As Integer, IDs_Daten As List(Of Integer)) As Boolean
        Dim strGUID_Ort As String
        Dim oPoint As IFeature
        Dim oRows_Arten() As DataRow
        Dim sbGUID_Daten As New System.Text.StringBuilder
        Dim dblX As Double
        Dim dblY As Double
        Dim numDblX As Double
        Dim numDblY As Double
        Dim numBefore As Integer = 0

        Try
            strGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item("GUID_Ort"), "").ToString.Trim)
            numBefore += 1
            ' Coordinates are read with CDbl_DE and a missing value becomes 0. Only both being 0
            ' rejects the place, so a point with a single zero coordinate is kept.
            dblX = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item("xWGS84"), 0))
            dblY = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item("yWGS84"), 0))

            If dblX = 0 And dblY = 0 Then Return False
            If IDs_Daten.Count = 0 Then Return False

            numDblX = dblX
            numDblY = dblY
            ' Projection works on the copies, so dblX and dblY keep the WGS84 values; at EPSG 4326
            ' it is skipped.
            If EPSG <> 4326 Then
                If Application.NetObjects.Projection.ProjectPoint(numDblX, numDblY, 4326, EPSG) = False Then Return False
            End If

            ' The feature is added before its attributes are written. The writers catch
            ' their errors, so a failing field leaves the feature in place with some of its
            ' fields empty.
            oPoint = _FeatureSet_Points.AddFeature(Application.NetObjects.CreatePoint(numDblX, numDblY))
            ' Observation IDs 12, 15 and 20 give the filter ID_Daten=12 OR ID_Daten=15 OR
            ' ID_Daten=20.
            sbGUID_Daten.Clear()
            For Each IDData As Integer In IDs_Daten
                If sbGUID_Daten.Length > 0 Then
                    sbGUID_Daten.Append(" OR ")
                End If
                sbGUID_Daten.Append("ID_Daten=" & IDData)
            Next

            ' A second point with the projected coordinates is passed as geometry, so xCenter and
            ' yCenter hold projected values, while grid fields are computed from the WGS84 columns
            ' of the place row.
            WriteData_Ort(strGUID_Ort, oRow_Ort, oPoint, Application.NetObjects.CreatePoint(numDblX, numDblY))

            ' Rows of this species at this place across all years; WriteData_Art uses only the
            ' first of them.
            oRows_Arten = _Beobachtungen.GetDataRows(sbGUID_Daten.ToString)
            WriteData_Art(oRows_Arten, oPoint)

            ' The range is inclusive and matches the columns made by AddFieldsToFeatureSet; with
            ' both bounds 0 it runs once, for year 0. The fields are selected by the same
            ' visible-or-standard test, and WriteData_Beobachtungen ignores source types other
            ' than Daten and Zusatzfelder.
            For intY As Integer = _JahrVon_Daten To _JahrBis_Daten
                For intF = 0 To ShapeFieldList.Count - 1
                    If ShapeFieldList.Item(intF).IsVisible = False And ShapeFieldList.Item(intF).IsStandardField = False Then
                        Continue For
                    Else
                        WriteData_Beobachtungen(oRows_Arten, oPoint, intY, ShapeFieldList.Item(intF))
                    End If
                Next
            Next

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the place attributes. Fields without a column in _FieldNames are skipped. An
    ''' exception in one field is logged and leaves only that field of this feature
    ''' empty.
    ''' </summary>
    Private Sub WriteData_Ort(ByVal GUID_Ort As String, ByVal oRow_Ort As DataRow, ByVal iFeature As IFeature, ByVal oGeometry As NetTopologySuite.Geometries.Geometry)
        Dim oShapeField As clsShapeField
        Dim strKey As String = ""
        Dim strData As String

        Try
            For intFld As Integer = 0 To ShapeFieldList.Count - 1
                Try
                oShapeField = ShapeFieldList.Item(intFld)
                ' Per-year fields are keyed by name plus year and species fields fall into no case
                ' below, so neither is written here.
                If _FieldNames.ContainsKey(oShapeField.ShapeFieldName) = False Then
                    Continue For
                Else
                    strKey = _FieldNames(oShapeField.ShapeFieldName)
                End If

                Select Case oShapeField.DataSourceType
                    Case clsShapeField.eDataSourceType.OrtsDaten
                        ' Place data fields are written when visible or standard; place details
                        ' below need IsVisible.
                        If oShapeField.IsVisible = False And oShapeField.IsStandardField = False Then
                            Continue For
                        Else
                            Select Case oShapeField.FieldName.ToLower
                                ' Grid fields whose stored value is not numeric are computed from
                                ' the place's WGS84 coordinates through Fundpunkt, always with
                                ' code 4326 regardless of the EPSG property; numeric stored values
                                ' are copied as they are.
                                Case "MTB".ToLower, "MTBQ".ToLower, "Raster".ToLower
                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item(oShapeField.FieldName), "")) = False Then
                                        Application.NetObjects.Fundpunkt.SetNewFundpunkt(NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item("xWGS84").ToString, 0)), NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item("yWGS84").ToString, 0)), 4326)
                                        Select Case ShapeFieldList.Item(intFld).FieldName
                                            Case "MTB"
                                                iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Fundpunkt.TK25Raster, DBNull.Value)
                                            Case "MTBQ"
                                                iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Fundpunkt.TK25Quadrant, DBNull.Value)
                                            Case "Raster"
                                                iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Fundpunkt.TK25RasterText(4), DBNull.Value)
                                        End Select
                                    Else
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item(oShapeField.FieldName), DBNull.Value)
                                    End If
                                ' EPSG fields receive the target code, not a column of the place
                                ' row.
                                Case "EPSG".ToLower
                                    iFeature.DataRow.Item(strKey) = EPSG
                                Case Else
                                    Select Case oShapeField.ShapeFieldType
                                        Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                            ' Numeric columns take the value only when IsNumber
                                            ' accepts it; otherwise the cell stays empty instead
                                            ' of receiving text.
                                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item(oShapeField.FieldName), "")) = True Then
                                                iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item(oShapeField.FieldName), DBNull.Value)
                                            End If
                                        Case Else
                                            strData = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow_Ort.Item(oShapeField.FieldName), "").ToString
                                            ' Text fields whose name contains GUID lose their
                                            ' braces and, at 36 characters, are reformatted with
                                            ' FormatGUID_Std. Every text value is cut to its first
                                            ' 254 characters.
                                            If oShapeField.FieldName.ToUpper.Contains("GUID") Then
                                                strData = strData.Replace("{", "").Replace("}", "")
                                                If strData.Length = 36 Then strData = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strData)
                                            End If
                                            If strData.Length > 254 Then strData = strData.Substring(0, 254)
                                            iFeature.DataRow.Item(strKey) = strData
                                    End Select
                            End Select
                        End If
                    Case clsShapeField.eDataSourceType.OrtsDetails
                        If GUID_Ort.Trim = "" Then
                            Continue For
                        ElseIf oShapeField.IsVisible = False Then
                            Continue For
                        Else
                            ' Details come from _Orte by place and field name; a blank result
                            ' writes nothing.
                            strData = _Orte.Details.Value_OrtsDetail(GUID_Ort, oShapeField.FieldName)
                            If strData.Trim <> "" Then
                                Select Case oShapeField.ShapeFieldType
                                    Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strData) = True Then
                                            iFeature.DataRow.Item(strKey) = CInt(strData)
                                        End If
                                    Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strData) = True Then
                                            ' Dots are turned into commas before CDbl_DE converts
                                            ' the text.
                                            iFeature.DataRow.Item(strKey) = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(strData.Replace(".", ","))
                                        End If
                                    Case Else
                                        If strData.Length > 254 Then strData = strData.Substring(0, 254)
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(strData, "")
                                End Select
                            End If
                        End If
                    Case clsShapeField.eDataSourceType.OtherData
                        If oShapeField.IsVisible = False And oShapeField.IsStandardField = False Then
                            Continue For
                        Else
                            Select Case oShapeField.FieldName.ToLower
                                ' xCenter and yCenter take the single coordinate of a one-point
                                ' geometry and the centroid otherwise.
                                Case "xCenter".ToLower
                                    If oGeometry.NumPoints = 1 Then
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oGeometry.Coordinates(0).X, DBNull.Value)
                                    Else
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oGeometry.Centroid.X, DBNull.Value)
                                    End If
                                Case "yCenter".ToLower
                                    If oGeometry.NumPoints = 1 Then
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oGeometry.Coordinates(0).Y, DBNull.Value)
                                    Else
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oGeometry.Centroid.Y, DBNull.Value)
                                    End If
                                Case "Ortstypen".ToLower
                                    If GUID_Ort.Trim = "" Then
                                        Continue For
                                    ElseIf oShapeField.IsVisible = False Then
                                        Continue For
                                    Else
                                        ' Place types arrive from _Orte as one text, cut to 254
                                        ' characters; a blank result writes nothing.
                                        strData = _Orte.Ortstypen.Value_OrtsTypen(GUID_Ort)
                                        If strData.Trim <> "" Then
                                            If strData.Length > 254 Then strData = strData.Substring(0, 254)
                                            iFeature.DataRow.Item(strKey) = strData
                                        End If
                                    End If
                                Case "EPSG".ToLower
                                    iFeature.DataRow.Item(strKey) = EPSG
                            End Select
                        End If
                End Select
                Catch ex As Exception
                    RaiseEvent LogError("WriteData_Ort: Fehler: " & ex.Message)
                End Try
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes the species attributes, fields of source type Arten that are visible or standard,
    ''' from the first observation row only; an empty row array writes nothing. An exception ends
    ''' the method silently and leaves the remaining species fields empty.
    ''' </summary>
    Private Sub WriteData_Art(ByVal oDataRows() As DataRow, ByVal iFeature As IFeature)
        Dim strKey As String = "", strData As String
        Dim oShapeField As clsShapeField

        Try
            If oDataRows.Count = 0 Then Return

            For intFld As Integer = 0 To ShapeFieldList.Count - 1
                oShapeField = ShapeFieldList.Item(intFld)
                If _FieldNames.ContainsKey(oShapeField.ShapeFieldName) = False Then
                    Continue For
                Else
                    strKey = _FieldNames(oShapeField.ShapeFieldName)
                End If

                Select Case oShapeField.DataSourceType
                    Case clsShapeField.eDataSourceType.Arten
                        If oShapeField.IsVisible = False And oShapeField.IsStandardField = False Then
                            Continue For
                        Else
                            Select Case oShapeField.ShapeFieldType
                                Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                    ' Integer columns backed by a Boolean source column get 1 for
                                    ' 1, ja, true or wahr, compared trimmed and in lower case, and
                                    ' 0 for anything else, null included.
                                    If oDataRows(0).Table.Columns(oShapeField.FieldName).DataType.Name.ToString.Trim.ToLower = "Boolean".ToLower Then
                                        Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRows(0).Item(oShapeField.FieldName), "").ToString.Trim.ToLower
                                            Case "1", "ja", "true", "wahr"
                                                iFeature.DataRow.Item(strKey) = 1
                                            Case Else
                                                iFeature.DataRow.Item(strKey) = 0
                                        End Select
                                    ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRows(0).Item(oShapeField.FieldName), "")) = True Then
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRows(0).Item(oShapeField.FieldName), DBNull.Value)
                                    End If
                                Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRows(0).Item(oShapeField.FieldName), "")) = True Then
                                        iFeature.DataRow.Item(strKey) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRows(0).Item(oShapeField.FieldName), DBNull.Value)
                                    End If
                                Case Else
                                    ' Text values get the same GUID clean-up and 254-character cut
                                    ' as the place fields.
                                    strData = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRows(0).Item(oShapeField.FieldName), "").ToString
                                    If oShapeField.FieldName.ToUpper.Contains("GUID") Then
                                        strData = strData.Replace("{", "").Replace("}", "")
                                        If strData.Length = 36 Then strData = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strData)
                                    End If
                                    If strData.Length > 254 Then strData = strData.Substring(0, 254)
                                    iFeature.DataRow.Item(strKey) = strData
                            End Select
                        End If
                End Select
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fills one per-year column for one field: from the rows whose Jahr equals the given year it
    ''' gathers the distinct values, joins them in sorted order with a comma and a space, and writes
    ''' the result to the column keyed by ShapeFieldName plus year. Gender codes become German
    ''' words, accuracy codes are looked up in MemoryData, and Zusatzfelder values come from the
    ''' observation details. Any exception ends the method silently.
    ''' </summary>
    Private Sub WriteData_Beobachtungen(ByVal oDataRows() As DataRow, ByVal iFeature As IFeature, ByVal Jahr As Integer, ByVal oShapeField As clsShapeField)
        ' The SortedList keys give both the de-duplication and the order of the joined text.
        Dim oSortedList_SingleValues As New SortedList(Of String, String)
        Dim strData As String
        Dim sbMultipleValues As New System.Text.StringBuilder
        Dim strGUID_Daten As String, strDetail As String
        Dim strFinalData As String
        Dim strKey As String = ""

        Try
            Select Case oShapeField.DataSourceType
                Case clsShapeField.eDataSourceType.Daten, clsShapeField.eDataSourceType.Daten
                    For Each oRow As DataRow In oDataRows
                        ' Only rows of the requested year count; a null year compares as 0.
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0) = Jahr Then
                            Select Case oShapeField.FieldName.Trim.ToLower
                                Case "Geschlecht".ToLower
                                    Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Geschlecht"), 0)
                                        Case clsEnums.eGeschlecht.Maennlich
                                            strData = "männlich"
                                        Case clsEnums.eGeschlecht.Weiblich
                                            strData = "weiblich"
                                        Case clsEnums.eGeschlecht.Unbekannt
                                            strData = "unbekannt"
                                        Case Else
                                            strData = ""
                                    End Select
                                    ' Unknown gender codes give an empty text, which is not
                                    ' collected.
                                    If strData.Trim <> "" Then
                                        If oSortedList_SingleValues.ContainsKey(strData) = False Then
                                            oSortedList_SingleValues.Add(strData, strData)
                                        End If
                                    End If
                                Case "GenauigkeitAnzahl".ToLower
                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_GenauigkeitAnzahl"), "")) = True Then
                                        ' Only numeric accuracy IDs are looked up, and the text is
                                        ' requested in German.
                                        strData = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_GenauigkeitAnzahl"), 0)), clsEnums.eSprache.German)
                                        If oSortedList_SingleValues.ContainsKey(strData) = False Then
                                            oSortedList_SingleValues.Add(strData, strData)
                                        End If
                                    End If
                                Case Else
                                    Select Case oShapeField.ShapeFieldType
                                        Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                            ' Commas in double values become dots, which keeps a
                                            ' decimal comma apart from the list separator: 2,5 and
                                            ' 3 join as 2.5, 3.
                                            strData = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item(oShapeField.FieldName), "").ToString.Replace(",", ".")
                                            If oSortedList_SingleValues.ContainsKey(strData) = False Then
                                                oSortedList_SingleValues.Add(strData, strData)
                                            End If
                                        Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                            strData = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item(oShapeField.FieldName), "").ToString
                                            If oSortedList_SingleValues.ContainsKey(strData) = False Then
                                                oSortedList_SingleValues.Add(strData, strData)
                                            End If
                                        Case Else
                                            strData = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item(oShapeField.FieldName), "").ToString
                                            If oSortedList_SingleValues.ContainsKey(strData) = False Then
                                                oSortedList_SingleValues.Add(strData, strData)
                                            End If
                                    End Select
                            End Select
                        End If
                    Next

                    ' The separator is added only once the text is non-empty, so an empty first
                    ' value vanishes: keys "", a and b give a, b.
                    For Each strKey In oSortedList_SingleValues.Keys
                        If sbMultipleValues.ToString = "" Then
                            sbMultipleValues.Append(oSortedList_SingleValues.Item(strKey))
                        Else
                            sbMultipleValues.Append(", " & oSortedList_SingleValues.Item(strKey))
                        End If
                    Next

                    ' The key has the form ShapeFieldName plus year, such as Anzahl2004; a field
                    ' without such a column is skipped after collecting.
                    If _FieldNames.ContainsKey(oShapeField.ShapeFieldName & Jahr) = True Then
                        strKey = _FieldNames.Item(oShapeField.ShapeFieldName & Jahr)
                        Select Case oShapeField.ShapeFieldType
                            Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                ' Numeric columns are set only when the joined text passes
                                ' IsNumber; otherwise the year cell stays empty.
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sbMultipleValues.ToString) = True Then iFeature.DataRow.Item(strKey) = sbMultipleValues.ToString
                            Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sbMultipleValues.ToString) = True Then iFeature.DataRow.Item(strKey) = sbMultipleValues.ToString
                            Case Else
                                ' Text columns receive the joined values cut to 254 characters; a
                                ' year without values writes an empty text rather than leaving the
                                ' cell unset.
                                strFinalData = sbMultipleValues.ToString
                                If strFinalData.Length > 254 Then strFinalData = strFinalData.Substring(0, 254)
                                iFeature.DataRow.Item(strKey) = strFinalData
                        End Select
                    End If
                ' Each row of the year is looked up by its GUID_Daten in the observation details
                ' under the field name; rows without a GUID or with a blank detail are skipped.
                Case clsShapeField.eDataSourceType.Zusatzfelder
                    For Each oRow As DataRow In oDataRows
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0) = Jahr Then
                            strGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Daten"), "").ToString
                            If strGUID_Daten.Trim = "" Then
                                Continue For
                            Else
                                strDetail = _Beobachtungen.Details.Value_Detail_Text(strGUID_Daten, oShapeField.FieldName)
                                If strDetail.Trim = "" Then
                                    Continue For
                                Else
                                    Select Case oShapeField.ShapeFieldType
                                        Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                            If oSortedList_SingleValues.ContainsKey(strDetail) = False Then
                                                oSortedList_SingleValues.Add(strDetail, strDetail)
                                            End If
                                        Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                            ' Decimal commas become dots, as for double fields of
                                            ' source type Daten.
                                            strDetail = strDetail.Replace(",", ".")
                                            If oSortedList_SingleValues.ContainsKey(strDetail) = False Then
                                                oSortedList_SingleValues.Add(strDetail, strDetail)
                                            End If
                                        Case Else
                                            If oSortedList_SingleValues.ContainsKey(strDetail) = False Then
                                                oSortedList_SingleValues.Add(strDetail, strDetail)
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    Next

                    ' Same joining and writing as for Daten fields.
                    For Each strKey In oSortedList_SingleValues.Keys
                        If sbMultipleValues.ToString = "" Then
                            sbMultipleValues.Append(oSortedList_SingleValues.Item(strKey))
                        Else
                            sbMultipleValues.Append(", " & oSortedList_SingleValues.Item(strKey))
                        End If
                    Next

                    If _FieldNames.ContainsKey(oShapeField.ShapeFieldName & Jahr) = True Then
                        strKey = _FieldNames.Item(oShapeField.ShapeFieldName & Jahr)
                        Select Case oShapeField.ShapeFieldType
                            Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sbMultipleValues.ToString) = True Then iFeature.DataRow.Item(strKey) = sbMultipleValues.ToString
                            Case NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sbMultipleValues.ToString) = True Then iFeature.DataRow.Item(strKey) = sbMultipleValues.ToString
                            Case Else
                                strFinalData = sbMultipleValues.ToString
                                If strFinalData.Length > 254 Then strFinalData = strFinalData.Substring(0, 254)
                                iFeature.DataRow.Item(strKey) = strFinalData
                        End Select
                    End If
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Creates the attribute columns and records each in _FieldNames in three passes: place fields,
    ''' species fields, then for each year from _JahrVon_Daten to _JahrBis_Daten every Daten or
    ''' Zusatzfelder field; only visible or standard fields get columns. Years 2001 to 2003 with two
    ''' such per-year fields add six columns, ordered by year and then by field. A duplicate key
    ''' throws, which returns False and leaves the remaining columns out.
    ''' </summary>
    Private Function AddFieldsToFeatureSet() As Boolean
        Dim intField As Integer
        Dim eAKGISFieldTyp As NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType
        Dim oFieldType As Type = Nothing

        Try
            ' RefreshFieldNames runs before any name is read, and FromEPSG must come before the
            ' loop because HasDecimals is read inside it.
            ShapeFieldList.RefreshFieldNames()
            Application.NetObjects.CoordSys.FromEPSG(EPSG)
            For intCount As Integer = 0 To ShapeFieldList.Count - 1
                eAKGISFieldTyp = NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.Nichts
                oFieldType = Nothing

                Select Case ShapeFieldList.Item(intCount).DataSourceType
                    Case clsShapeField.eDataSourceType.OrtsDaten, clsShapeField.eDataSourceType.OrtsDetails, clsShapeField.eDataSourceType.OtherData
                        If ShapeFieldList.Item(intCount).IsStandardField = True Or ShapeFieldList.Item(intCount).IsVisible = True Then
                            Select Case ShapeFieldList.Item(intCount).FieldName.Trim.ToLower
                                ' Coordinate fields become integer columns when the target
                                ' coordinate system has no decimals; otherwise the type stays
                                ' Nichts or Nothing and is left to ShapeField or DataTableColumn.
                                Case "x", "xwgs84", "y", "ywgs84", "xcenter", "ycenter"
                                    If Application.NetObjects.CoordSys.HasDecimals = False Then
                                        eAKGISFieldTyp = NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                        oFieldType = Type.GetType("System.Int32")
                                    End If
                            End Select

                            ' The key is always ShapeFieldName while the column name follows
                            ' UseShapeFieldNames, and the writers reach the column only through
                            ' this map.
                            If UseShapeFieldNames = True Then
                                _FeatureSet_Points.DataTable.Columns.Add(ShapeFieldList.Item(intCount).ShapeField("", eAKGISFieldTyp))
                                _FieldNames.Add(ShapeFieldList.Item(intCount).ShapeFieldName, ShapeFieldList.Item(intCount).ShapeFieldName)
                            Else
                                _FeatureSet_Points.DataTable.Columns.Add(ShapeFieldList.Item(intCount).DataTableColumn("", oFieldType))
                                _FieldNames.Add(ShapeFieldList.Item(intCount).ShapeFieldName, ShapeFieldList.Item(intCount).DataColumnFieldName)
                            End If
                        End If
                End Select
            Next

            For intCount As Integer = 0 To ShapeFieldList.Count - 1
                Select Case ShapeFieldList.Item(intCount).DataSourceType
                    Case clsShapeField.eDataSourceType.Arten
                        If ShapeFieldList.Item(intCount).IsStandardField = True Or ShapeFieldList.Item(intCount).IsVisible = True Then
                            If UseShapeFieldNames = True Then
                                _FeatureSet_Points.DataTable.Columns.Add(ShapeFieldList.Item(intCount).ShapeField("", NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.Nichts))
                                _FieldNames.Add(ShapeFieldList.Item(intCount).ShapeFieldName, ShapeFieldList.Item(intCount).ShapeFieldName)
                            Else
                                _FeatureSet_Points.DataTable.Columns.Add(ShapeFieldList.Item(intCount).DataTableColumn("", Nothing))
                                _FieldNames.Add(ShapeFieldList.Item(intCount).ShapeFieldName, ShapeFieldList.Item(intCount).DataColumnFieldName)
                            End If
                        End If
                End Select
            Next

            For intYear As Integer = _JahrVon_Daten To _JahrBis_Daten
                For intField = 0 To ShapeFieldList.Count - 1
                    Select Case ShapeFieldList.Item(intField).DataSourceType
                        Case clsShapeField.eDataSourceType.Daten, clsShapeField.eDataSourceType.Zusatzfelder
                            If ShapeFieldList.Item(intField).IsStandardField = True Or ShapeFieldList.Item(intField).IsVisible = True Then
                                If UseShapeFieldNames = True Then
                                    ' Per-year columns are named ShapeFieldName plus year, or
                                    ' DataColumnFieldName plus underscore plus year, while the key
                                    ' is ShapeFieldName plus year in both modes: a field Anzahl
                                    ' gets key Anzahl2004 for column Anzahl2004 or Anzahl_2004.
                                    _FeatureSet_Points.DataTable.Columns.Add(ShapeFieldList.Item(intField).ShapeField(intYear.ToString, NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.Nichts))
                                    _FieldNames.Add(ShapeFieldList.Item(intField).ShapeFieldName & intYear.ToString, ShapeFieldList.Item(intField).ShapeFieldName & intYear.ToString)
                                Else
                                    _FeatureSet_Points.DataTable.Columns.Add(ShapeFieldList.Item(intField).DataTableColumn("_" & intYear.ToString, Nothing))
                                    _FieldNames.Add(ShapeFieldList.Item(intField).ShapeFieldName & intYear.ToString, ShapeFieldList.Item(intField).DataColumnFieldName & "_" & intYear.ToString)
                                End If
                            End If
                    End Select
                Next
            Next

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the default name of a transposed export field: a short name when IsShapeFieldName is
    ''' True, otherwise a longer column name. Every short name listed has at most ten characters.
    ''' Anzahl_Min maps to Anzahl in both modes, and a value not listed returns an empty string.
    ''' </summary>
    Public Function GetInitFieldName(ByVal Item As clsEnums.eDataTransferFieldTransponiert, ByVal IsShapeFieldName As Boolean) As String
        If IsShapeFieldName = True Then
            Select Case Item
                Case clsEnums.eDataTransferFieldTransponiert.Aktenzeichen
                    Return "Aktenz"
                Case clsEnums.eDataTransferFieldTransponiert.Alter
                    Return "Alter"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlBluehend
                    Return "AnzBl"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlMaennl
                    Return "AnzM"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlNichtBluehend
                    Return "AnzNBl"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlWeibl
                    Return "AnzW"
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Max
                    Return "AnzMax"
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Min
                    Return "Anzahl"
                Case clsEnums.eDataTransferFieldTransponiert.Art_Deutsch
                    Return "ArtDeutsch"
                Case clsEnums.eDataTransferFieldTransponiert.Art_Wissenschaftlich
                    Return "ArtWiss"
                Case clsEnums.eDataTransferFieldTransponiert.Atlas
                    Return "Atlas"
                Case clsEnums.eDataTransferFieldTransponiert.Bemerkung
                    Return "Bemerk"
                Case clsEnums.eDataTransferFieldTransponiert.Beobachter
                    Return "Beob"
                Case clsEnums.eDataTransferFieldTransponiert.Besatz
                    Return "Besatz"
                Case clsEnums.eDataTransferFieldTransponiert.Bestimmer
                    Return "Besti"
                Case clsEnums.eDataTransferFieldTransponiert.Biotop
                    Return "Biotop"
                Case clsEnums.eDataTransferFieldTransponiert.Datum
                    Return "Datum"
                Case clsEnums.eDataTransferFieldTransponiert.Details
                    Return "Detail"
                Case clsEnums.eDataTransferFieldTransponiert.Einheit
                    Return "Einhei"
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitAnzahl
                    Return "GenAnz"
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitDatum
                    Return "GenDat"
                Case clsEnums.eDataTransferFieldTransponiert.Geschlecht
                    Return "Geschl"
                Case clsEnums.eDataTransferFieldTransponiert.Herkunft
                    Return "Herkun"
                Case clsEnums.eDataTransferFieldTransponiert.Hoehe
                    Return "Hoehe"
                Case clsEnums.eDataTransferFieldTransponiert.Jahr
                    Return "Jahr"
                Case clsEnums.eDataTransferFieldTransponiert.Kategorie
                    Return "Kategorie"
                Case clsEnums.eDataTransferFieldTransponiert.Monat
                    Return "Monat"
                Case clsEnums.eDataTransferFieldTransponiert.Nachweistyp
                    Return "NachwT"
                Case clsEnums.eDataTransferFieldTransponiert.Qualitaet
                    Return "Qualit"
                Case clsEnums.eDataTransferFieldTransponiert.Quartiertyp
                    Return "QuartT"
                Case clsEnums.eDataTransferFieldTransponiert.Quelle
                    Return "Quelle"
                Case clsEnums.eDataTransferFieldTransponiert.Raster
                    Return "Raster"
                Case clsEnums.eDataTransferFieldTransponiert.Region
                    Return "Region"
                Case clsEnums.eDataTransferFieldTransponiert.Reproduktion
                    Return "Produk"
                Case clsEnums.eDataTransferFieldTransponiert.Revierstatus
                    Return "RevSta"
                Case clsEnums.eDataTransferFieldTransponiert.Sammlung
                    Return "Sammlu"
                Case clsEnums.eDataTransferFieldTransponiert.Toleranz
                    Return "Tolera"
                Case clsEnums.eDataTransferFieldTransponiert.Verhalten
                    Return "Verhal"
                Case clsEnums.eDataTransferFieldTransponiert.Weitere_Beobachter
                    Return "WBeob"
                Case clsEnums.eDataTransferFieldTransponiert.Synonyme
                    Return "Synonyme"
                Case clsEnums.eDataTransferFieldTransponiert.Nummer
                    Return "Nummer"
                Case clsEnums.eDataTransferFieldTransponiert.KastenNummer
                    Return "K-Nummer"
                Case clsEnums.eDataTransferFieldTransponiert.Gewaesser
                    Return "Gewaesser"
                Case clsEnums.eDataTransferFieldTransponiert.BemerkungOrt
                    Return "BemerkOrt"
                Case clsEnums.eDataTransferFieldTransponiert.BiotopOrt
                    Return "BiotopOrt"
                Case clsEnums.eDataTransferFieldTransponiert.RegionOrt
                    Return "RegionOrt"
                Case clsEnums.eDataTransferFieldTransponiert.HoeheOrt
                    Return "HoeheOrt"
                Case clsEnums.eDataTransferFieldTransponiert.Baumart
                    Return "Baumart"
                Case clsEnums.eDataTransferFieldTransponiert.BekanntSeit_Erstansiedlung
                    Return "Bekannt"
            End Select
        Else
            Select Case Item
                Case clsEnums.eDataTransferFieldTransponiert.Aktenzeichen
                    Return "Aktenzeichen"
                Case clsEnums.eDataTransferFieldTransponiert.Alter
                    Return "Alter"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlBluehend
                    Return "AnzahlBluehend"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlMaennl
                    Return "AnzahlMaennl"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlNichtBluehend
                    Return "AnzahlNichtBluehend"
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlWeibl
                    Return "AnzahlWeibl"
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Max
                    Return "Anzahl_Max"
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Min
                    Return "Anzahl"
                Case clsEnums.eDataTransferFieldTransponiert.Art_Deutsch
                    Return "Art_Deutsch"
                Case clsEnums.eDataTransferFieldTransponiert.Art_Wissenschaftlich
                    Return "Art_Wissenschaftlich"
                Case clsEnums.eDataTransferFieldTransponiert.Atlas
                    Return "Atlas"
                Case clsEnums.eDataTransferFieldTransponiert.Bemerkung
                    Return "Bemerkung"
                Case clsEnums.eDataTransferFieldTransponiert.Beobachter
                    Return "Beobachter"
                Case clsEnums.eDataTransferFieldTransponiert.Besatz
                    Return "Besatz"
                Case clsEnums.eDataTransferFieldTransponiert.Bestimmer
                    Return "Bestimmer"
                Case clsEnums.eDataTransferFieldTransponiert.Biotop
                    Return "Biotop"
                Case clsEnums.eDataTransferFieldTransponiert.Datum
                    Return "Datum"
                Case clsEnums.eDataTransferFieldTransponiert.Details
                    Return "Details"
                Case clsEnums.eDataTransferFieldTransponiert.Einheit
                    Return "Einheit"
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitAnzahl
                    Return "GenauigkeitAnzahl"
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitDatum
                    Return "GenauigkeitDatum"
                Case clsEnums.eDataTransferFieldTransponiert.Geschlecht
                    Return "Geschlecht"
                Case clsEnums.eDataTransferFieldTransponiert.Herkunft
                    Return "Herkunft"
                Case clsEnums.eDataTransferFieldTransponiert.Hoehe
                    Return "Hoehe"
                Case clsEnums.eDataTransferFieldTransponiert.Jahr
                    Return "Jahr"
                Case clsEnums.eDataTransferFieldTransponiert.Kategorie
                    Return "Kategorie"
                Case clsEnums.eDataTransferFieldTransponiert.Monat
                    Return "Monat"
                Case clsEnums.eDataTransferFieldTransponiert.Nachweistyp
                    Return "Nachweistyp"
                Case clsEnums.eDataTransferFieldTransponiert.Qualitaet
                    Return "Qualitaet"
                Case clsEnums.eDataTransferFieldTransponiert.Quartiertyp
                    Return "Quartiertyp"
                Case clsEnums.eDataTransferFieldTransponiert.Quelle
                    Return "Quelle"
                Case clsEnums.eDataTransferFieldTransponiert.Raster
                    Return "Raster"
                Case clsEnums.eDataTransferFieldTransponiert.Region
                    Return "Region"
                Case clsEnums.eDataTransferFieldTransponiert.Reproduktion
                    Return "Reproduktion"
                Case clsEnums.eDataTransferFieldTransponiert.Revierstatus
                    Return "Revierstatus"
                Case clsEnums.eDataTransferFieldTransponiert.Sammlung
                    Return "Sammlung"
                Case clsEnums.eDataTransferFieldTransponiert.Toleranz
                    Return "Toleranz"
                Case clsEnums.eDataTransferFieldTransponiert.Verhalten
                    Return "Verhalten"
                Case clsEnums.eDataTransferFieldTransponiert.Weitere_Beobachter
                    Return "Weitere_Beobachter"
                Case clsEnums.eDataTransferFieldTransponiert.Synonyme
                    Return "Synonyme"
                Case clsEnums.eDataTransferFieldTransponiert.Nummer
                    Return "Nummer"
                Case clsEnums.eDataTransferFieldTransponiert.KastenNummer
                    Return "KastenNummer"
                Case clsEnums.eDataTransferFieldTransponiert.Gewaesser
                    Return "Gewaesser"
                Case clsEnums.eDataTransferFieldTransponiert.BemerkungOrt
                    Return "Bemerkung_Ort"
                Case clsEnums.eDataTransferFieldTransponiert.BiotopOrt
                    Return "Biotop_Ort"
                Case clsEnums.eDataTransferFieldTransponiert.RegionOrt
                    Return "Region_Ort"
                Case clsEnums.eDataTransferFieldTransponiert.HoeheOrt
                    Return "Hoehe_Ort"
                Case clsEnums.eDataTransferFieldTransponiert.Baumart
                    Return "Baumart"
                Case clsEnums.eDataTransferFieldTransponiert.BekanntSeit_Erstansiedlung
                    Return "BekanntSeit_Erstansiedlung"
            End Select
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Clears the collected places and disposes the feature set last returned by GetFeatureSet,
    ''' which the caller may still hold. The year bounds and the field map are kept, so a following
    ''' FillOrte starts from the earlier bounds.
    ''' </summary>
    Public Sub Dispose()
        _GUID_Ort_Daten.Clear()
        If Not _FeatureSet_Points Is Nothing Then _FeatureSet_Points.Dispose()
        _FeatureSet_Points = Nothing
    End Sub
#End Region 'Public-Methoden

End Class
