' Represents all tblDaten rows with ID_AddIn 13 that share one ring number. The single row whose
' Flag_Beringung is 1 or -1 becomes the Beringung, every other row becomes a Wiederfund ordered by
' Datum, and numbers that earlier pointed at these rows are gathered from tblRingnummerHistory.
' The Load_ methods pick a ring number from the filter that WhereClause builds and from the
' current sort mode, then Load_Ringnummer clears the state and ReadFromDatabase rebuilds it.
' Editing methods write through clsBeobachtung or direct SQL, then reload and call
' UpdateZusatzData. _Ringnummer, together with the sort dates, is also the cursor that Load_Next
' and Load_Prev step from, and the geometry members number the Beringung 0 and Wiederfund i as i +
' 1.
Option Explicit On

Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports System.Text
Imports DotSpatial.Topology
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Ressourcen16
Imports System.Windows.Forms


Public Class clsBatBaseBeringungen

    ''' <summary>
    ''' _App supplies the connection, transaction, DBMS type and data-access helpers used by every
    ''' query. Both constructors set it before anything touches the database.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' _Ringnummer is the loaded ring number and also the paging cursor that Load_Next and
    ''' Load_Prev compare against. Clear leaves it untouched, so it keeps its value until
    ''' Load_Ringnummer, Load_GUID_Daten or ChangeRingnummer assigns a new one.
    ''' </summary>
    Private _Ringnummer As String = ""
    ''' <summary>
    ''' Holds the numbers read from tblRingnummerHistory for the GUIDs of the Beringung and all
    ''' Wiederfunde. Clear empties it and ReadFromDatabase refills it, and AlteRingnummern hands out
    ''' this same list object.
    ''' </summary>
    Private _AlteRingnummern As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Never Nothing once the object is constructed. Clear blanks its fields in place, and
    ''' ReadFromDatabase swaps in a new object, with an empty GUID_Daten when no flagged row exists,
    ''' which is exactly what HasBeringung tests.
    ''' </summary>
    Private _Beringung As clsBatBaseBeringung
    Private _Dataset As clsBatBaseDataset = Nothing
    Private _RingNummerFunctions As clsRingNummerFunctions = Nothing

    ''' <summary>
    ''' Holds the Wiederfunde in the order ReadFromDatabase reads them, by Datum. The geometry
    ''' members address entry i as combined index i + 1, because index 0 is reserved for the
    ''' Beringung.
    ''' </summary>
    Private _Wiederfunde As List(Of clsBatBaseBeringung) = New List(Of clsBatBaseBeringung)

    ''' <summary>
    ''' Starts in plain ring-number order. Only SetSortModus changes it, and that call always
    ''' reloads from the first entry of the new order.
    ''' </summary>
    Private _Sort_Modus As clsEnums.eBatBaseSortModus = clsEnums.eBatBaseSortModus.Ringnummer
    ''' <summary>
    ''' Holds the Datum of the current row in DatumBeringung order. With _Ringnummer it forms the
    ''' (date, number) key that Load_Next and Load_Prev step past. SetSortModus resets it to
    ''' Nothing, and the queries then fill in a fixed early start date.
    ''' </summary>
    Private _Sort_Current_Datum As Date? = Nothing
    ''' <summary>
    ''' Plays the same role as _Sort_Current_Datum for DateCreate order, holding the Date_Create of
    ''' the current row.
    ''' </summary>
    Private _Sort_Current_Date_Create As Date? = Nothing

    ''' <summary>
    ''' This filter state is read by WhereClause. SetFilter and SetFilter_Ringnummer replace all of
    ''' it at once, while the property setters change single parts without refreshing _Filter_Count.
    ''' </summary>
    Private _Filter_Modus As clsEnums.eBatBaseFilterModus = clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
    Private _Filter_GUID_Beobachter As String = ""
    Private _Filter_GUID_Ort As String = ""
    ''' <summary>
    ''' A value of 0 means no species condition, because WhereClause adds ID_Art only for values
    ''' above 0.
    ''' </summary>
    Private _Filter_ID_Art As Integer = 0
    Private _Filter_Ringnummer As String = ""
    ''' <summary>
    ''' When True, a Ringnummer filter without * or % is searched as a substring; when False it must
    ''' match exactly. A filter that already contains * or % is always used as a LIKE pattern,
    ''' whatever this flag says.
    ''' </summary>
    Private _Filter_Ringnummer_Wildcards As Boolean = True
    ''' <summary>
    ''' Caches the number of Beringung rows matching the filter, as computed by GetFilterCount.
    ''' CountInFilter returns it without querying unless asked to.
    ''' </summary>
    Private _Filter_Count As Integer = 0

    ''' <summary>
    ''' Lazily filled GUID_Literatur list for the loaded ring number. Nothing means not read yet,
    ''' and Clear sets it back to Nothing so the next access reads it for the newly loaded number.
    ''' </summary>
    Private _Mapping_Literatur As List(Of String) = Nothing

    ''' <summary>
    ''' Created on first use with the current _App. The Application setter drops it so it is rebuilt
    ''' against the new application object.
    ''' </summary>
    Private ReadOnly Property RingNummerFunctions() As clsRingNummerFunctions
        Get
            If _RingNummerFunctions Is Nothing Then
                _RingNummerFunctions = New clsRingNummerFunctions(_App)
            End If
            Return _RingNummerFunctions
        End Get
    End Property

    Public ReadOnly Property Sort_Modus() As clsEnums.eBatBaseSortModus
        Get
            Return _Sort_Modus
        End Get
    End Property

    Public Property Filter_Modus() As clsEnums.eBatBaseFilterModus
        Get
            Return _Filter_Modus
        End Get
        Set(ByVal value As clsEnums.eBatBaseFilterModus)
            _Filter_Modus = value
        End Set
    End Property

    Public Property Filter_ID_Art() As Integer
        Get
            Return _Filter_ID_Art
        End Get
        Set(ByVal value As Integer)
            _Filter_ID_Art = value
        End Set
    End Property

    Public Property Filter_Ringnummer() As String
        Get
            Return _Filter_Ringnummer
        End Get
        Set(ByVal value As String)
            ' Trimmed on assignment, so the value must not be Nothing. WhereClause treats an empty
            ' result as no ring-number condition.
            _Filter_Ringnummer = value.Trim
        End Set
    End Property

    Public Property Filter_Ringnummer_Wildcards() As Boolean
        Get
            Return _Filter_Ringnummer_Wildcards
        End Get
        Set(ByVal value As Boolean)
            _Filter_Ringnummer_Wildcards = value
        End Set
    End Property

    Public Property Filter_GUID_Ort() As String
        Get
            Return _Filter_GUID_Ort
        End Get
        Set(ByVal value As String)
            ' Trimmed like the other filter strings, so the value must not be Nothing. An empty
            ' string removes the place condition from WhereClause.
            _Filter_GUID_Ort = value.Trim
        End Set
    End Property

    Public Property Filter_GUID_Beobachter() As String
        Get
            Return _Filter_GUID_Beobachter
        End Get
        Set(ByVal value As String)
            _Filter_GUID_Beobachter = value.Trim
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Replaces the Beringung with an empty one bound to the new application and discards
            ' the cached RingNummerFunctions. The Wiederfunde, the old numbers and _Ringnummer
            ' stay as they were until the next load.
            _App = value
            _Beringung = New clsBatBaseBeringung(_App)
            _RingNummerFunctions = Nothing
        End Set
    End Property

    Public ReadOnly Property Dataset() As clsBatBaseDataset
        Get
            ' Built on first access for the ring number loaded at that moment. Clear resets it to
            ' Nothing, so after each load the next access builds it for the new number.
            If _Dataset Is Nothing Then
                _Dataset = New clsBatBaseDataset(_App, _Ringnummer)
            End If
            Return _Dataset
        End Get
    End Property

    Public ReadOnly Property Ringnummer() As String
        Get
            Return _Ringnummer
        End Get
    End Property

    Public ReadOnly Property AlteRingnummern() As List(Of String)
        Get
            Return _AlteRingnummern
        End Get
    End Property

    Public ReadOnly Property HasBeringung() As Boolean
        Get
            ' An empty GUID_Daten is the only marker for having no Beringung row. ReadFromDatabase
            ' creates the object with an empty GUID when no row is flagged, and Clear blanks it.
            If _Beringung.GUID_Daten.Trim = "" Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public ReadOnly Property HasWiederfunde() As Boolean
        Get
            If _Wiederfunde.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Wiederfunde_Count() As Integer
        Get
            Return _Wiederfunde.Count
        End Get
    End Property

    Public ReadOnly Property Beringung_GUID_Daten() As String
        Get
            ' Returned in the form FormatGUID_Std produces, the same form this class uses when it
            ' hands GUIDs to clsBeobachtung.
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Daten)
        End Get
    End Property

    Public ReadOnly Property Beringung_GUID_Ort() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Ort)
        End Get
    End Property

    Public ReadOnly Property Beringung_GUID_Beobachter() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Beobachter)
        End Get
    End Property

    Public ReadOnly Property Beringung_ID_Art() As Integer
        Get
            Return _Beringung.ID_Art
        End Get
    End Property

    Public ReadOnly Property Beringung_Point() As Coordinate
        Get
            ' Built from the stored WGS84 values as X, then Y. With no Beringung loaded these are
            ' whatever Clear left, so check HasBeringung first.
            Return New Coordinate(_Beringung.xWGS84, _Beringung.yWGS84)
        End Get
    End Property

    ''' <summary>
    ''' The default indexer looks a row up by GUID_Daten, first against the Beringung and then
    ''' through the Wiederfunde in list order. It returns the first match, or Nothing when the GUID
    ''' belongs to no loaded row.
    ''' </summary>
    Default Public ReadOnly Property BatBaseBeringung(ByVal GUID_Daten As String) As clsBatBaseBeringung
        Get
            If GUID_Equal(Beringung_GUID_Daten, GUID_Daten) Then
                Return Beringung_Data
            End If
            For i As Integer = 0 To Wiederfunde_Count - 1
                If GUID_Equal(Wiederfund_GUID_Daten(i), GUID_Daten) Then
                    Return Wiederfund_Data(i)
                End If
            Next i
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Beringung_Data() As clsBatBaseBeringung
        Get
            Return _Beringung
        End Get
    End Property

    Public ReadOnly Property Wiederfund_GUID_Daten(ByVal Index As Integer) As String
        Get
            ' Out-of-range indexes return a neutral value instead of throwing: an empty string
            ' from the GUID accessors, 0 from Wiederfund_ID_Art and a (0, 0) coordinate from
            ' Wiederfund_Point.
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return ""
            End If
            Return FormatGUID_Std(_Wiederfunde.Item(Index).GUID_Daten)
        End Get
    End Property

    Public ReadOnly Property Wiederfund_GUID_Ort(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return ""
            End If
            Return FormatGUID_Std(_Wiederfunde.Item(Index).GUID_Ort)
        End Get
    End Property

    Public ReadOnly Property Wiederfund_GUID_Beobachter(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return ""
            End If
            Return FormatGUID_Std(_Wiederfunde.Item(Index).GUID_Beobachter)
        End Get
    End Property

    Public ReadOnly Property Wiederfund_ID_Art(ByVal Index As Integer) As Integer
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                ' Nothing converts to 0 for an Integer, so an out-of-range index reads as species
                ' 0, the same value WhereClause treats as no species filter.
                Return Nothing
            End If
            Return _Wiederfunde.Item(Index).ID_Art
        End Get
    End Property

    Public ReadOnly Property Wiederfund_Point(ByVal Index As Integer) As Coordinate
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return New Coordinate(0, 0)
            End If
            Return New Coordinate(_Wiederfunde.Item(Index).xWGS84, _Wiederfunde.Item(Index).yWGS84)
        End Get
    End Property

    Public ReadOnly Property IsBatBaseDataValid() As Boolean
        Get
            ' Counts tblDatenZusatz rows with Flag_BatBaseDataValid=0 that belong to any tblDaten
            ' row of this ring number, with single quotes doubled for the literal. The data counts
            ' as valid only when no such row exists; a count of 0 or less reads as valid.
            Dim l As Integer = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,"*","tblDatenZusatz","GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Ringnummer LIKE '" & _Ringnummer.Trim.Replace("'","''") & "') AND Flag_BatBaseDataValid=0",0,_App.Database.OLEDBTransaction)
            If l <= 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Function Mapping_Literatur_Dataset() As DataSet
        Dim sb As New StringBuilder
        Try
            ' The IN list comes from Mapping_Literatur_INSQL, which reads the mapping on first
            ' use. An empty IN () would not be valid SQL, so in that case the query uses an
            ' ID_Literatur=0 condition instead.
            Dim sGUIDs As String = Mapping_Literatur_INSQL
            sb.Append("SELECT GUID_Literatur AS 'GUID_Literatur',Titel AS 'Titel',Autor AS 'Autor',Jahr AS 'Jahr',Vermerk AS 'Vermerk',Zeitschrift AS 'Zeitschrift',Journal AS 'Journal',BandNr AS 'BandNr',Heft AS 'Heft',Seiten AS 'Seiten' ")
            sb.Append("FROM tblLiteratur ")
            If sGUIDs.Trim = "" Then
                sb.Append("WHERE ID_Literatur=0")
            Else
                sb.Append("WHERE GUID_Literatur IN (" & sGUIDs & ")")
            End If
            Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb,_App.Database.OLEDBConnection)
            Return _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sb.ToString,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
        Catch ex As Exception
            ' Any failure, in the query or in the helpers, yields Nothing instead of a DataSet, so
            ' callers must check for Nothing.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Resolves two GUIDs to combined indexes, 0 for the Beringung and i + 1 for Wiederfund i, and
    ''' passes them to the index overload. The Beringung is tested first, and in the loop each side
    ''' keeps its first match. Equal indexes, including both GUIDs unknown (-1 and -1), give
    ''' Nothing. If only one side is found, the -1 left on the other side is rejected by the range
    ''' checks of the index overload.
    ''' </summary>
    Public Function SingleLinie(ByVal GUID_Daten_Start As String, ByVal GUID_Daten_Ende As String, Optional ByVal ZentralpunktWGS84 As Coordinate = Nothing) As LineString
        Dim StaIndex As Integer = -1
        Dim EndIndex As Integer = -1
        Try
            If HasBeringung Then
                If GUID_Equal(_Beringung.GUID_Daten,GUID_Daten_Start) Then
                    StaIndex = 0
                End If
                If GUID_Equal(_Beringung.GUID_Daten,GUID_Daten_Ende) Then
                    EndIndex = 0
                End If
            End If
            For i As Integer = 0 To _Wiederfunde.Count - 1
                If StaIndex = -1 AndAlso GUID_Equal(_Wiederfunde(i).GUID_Daten,GUID_Daten_Start) Then
                    StaIndex = i + 1
                End If
                If EndIndex = -1 AndAlso GUID_Equal(_Wiederfunde(i).GUID_Daten,GUID_Daten_Ende) Then
                    EndIndex = i + 1
                End If
                ' Stops scanning once both ends have been found.
                If StaIndex > -1 And EndIndex > -1 Then Exit For
            Next
            If StaIndex = EndIndex Then
                Return Nothing
            End If
            Return SingleLinie(StaIndex,EndIndex,ZentralpunktWGS84)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a two-point line between two combined indexes. IndexStart must lie in 0 to
    ''' Wiederfunde_Count - 1, and 0 is accepted only when a Beringung exists. IndexEnde must lie in
    ''' 1 to Wiederfunde_Count, because the end is always read from the Wiederfunde. Equal indexes
    ''' become a step to the next point. With three Wiederfunde, (2, 2) becomes (2, 3), giving a
    ''' line from Wiederfund 1 to Wiederfund 2, while (0, 1) runs from the Beringung to Wiederfund
    ''' 0. A start after the end draws the line backwards.
    ''' </summary>
    Public Function SingleLinie(ByVal IndexStart As Integer, ByVal IndexEnde As Integer, Optional ByVal ZentralpunktWGS84 As Coordinate = Nothing) As LineString
        Dim Coords(1) As Coordinate
        Dim xW As Double = 0
        Dim yW As Double = 0
        Dim xE As Double = 0
        Dim yE As Double = 0
        Try
            If IndexStart < 0 Or IndexStart >= Wiederfunde_Count Then
                Return Nothing
            End If
            If IndexStart = 0 And Not HasBeringung Then
                Return Nothing
            End If
            If IndexEnde = IndexStart Then
                IndexEnde = IndexStart + 1
            End If
            If IndexEnde < 1 Or IndexEnde > Wiederfunde_Count Then
                Return Nothing
            End If
            If IndexStart = 0 Then
                xW = _Beringung.xWGS84
                yW = _Beringung.yWGS84
            Else
                xW = _Wiederfunde(IndexStart - 1).xWGS84
                yW = _Wiederfunde(IndexStart - 1).yWGS84
            End If
            xE = _Wiederfunde(IndexEnde - 1).xWGS84
            yE = _Wiederfunde(IndexEnde - 1).yWGS84
            ' Both ends are moved by the same vector, so the segment keeps its length and
            ' direction. With no Zentralpunkt or no Beringung the vector is zero and the stored
            ' coordinates are used unchanged.
            Dim v As Vector = GetZentralpunktVector(ZentralpunktWGS84)
            Coords(0) = New Coordinate(xW + v.X,yW + v.Y)
            Coords(1) = New Coordinate(xE + v.X,yE + v.Y)
            Return New LineString(Coords)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other Wiederfund_ accessors this one has no range check, so an index outside 0 to
    ''' Wiederfunde_Count - 1 raises the List's ArgumentOutOfRangeException.
    ''' </summary>
    Public ReadOnly Property Wiederfund_Data(ByVal Index As Integer) As clsBatBaseBeringung
        Get
            Return _Wiederfunde.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Returns the offset that moves the Beringung point onto ZentralpunktWGS84. DotSpatial's
    ''' Vector(start, end) holds end minus start, so adding it to each coordinate translates the
    ''' whole track. A Beringung at (10, 50) and a Zentralpunkt at (0, 0) give (-10, -50), and a
    ''' Wiederfund at (12, 51) is then drawn at (2, 1). Missing input or a failure yields a zero
    ''' vector, which leaves coordinates unchanged.
    ''' </summary>
    Public Function GetZentralpunktVector(ByVal ZentralpunktWGS84 As Coordinate) As Vector
        Try
            If ZentralpunktWGS84 Is Nothing Then
                Return New Vector(0,0,0)
            End If
            If Not HasBeringung Then
                Return New Vector(0,0,0)
            End If
            Dim v As New Vector(Beringung_Point,ZentralpunktWGS84)
            Return v
        Catch ex As Exception
            Return New Vector(0,0,0)
        End Try
    End Function

    ''' <summary>
    ''' Builds the track through the chosen rows in combined-index order: the Beringung first, then
    ''' the Wiederfunde by date. With GUIDs_Daten Nothing every row is used; otherwise only rows
    ''' whose GUID_Daten the collection contains. Rows at exactly (0, 0) count as having no position
    ''' and are skipped. Two or more placed rows give a LineString and none give Nothing. One placed
    ''' row gives a Point, or with ReturnEmptyLine a two-point line on that position. Every
    ''' coordinate is shifted by the Zentralpunkt vector.
    ''' </summary>
    Public ReadOnly Property Flugstrecke(Optional ByVal GUIDs_Daten As clsGUIDCollection = Nothing,Optional ByVal ZentralpunktWGS84 As Coordinate = Nothing,Optional ByVal ReturnEmptyLine As Boolean = False) As Geometry
        Get
            Dim Beobachtungen As New List(Of Integer)
            Dim iIndex As Integer = 0
            Dim xLast As Double = -999
            Dim yLast As Double = -999
            Try
                If GUIDs_Daten Is Nothing Then
                    If HasBeringung Then
                        Beobachtungen.Add(0)
                    End If
                    For i As Integer = 0 To _Wiederfunde.Count - 1
                        Beobachtungen.Add(i + 1)
                    Next i
                Else
                    If HasBeringung Then
                        If GUIDs_Daten.Contains(_Beringung.GUID_Daten) Then
                            Beobachtungen.Add(0)
                        End If
                    End If
                    For i As Integer = 0 To _Wiederfunde.Count - 1
                        If GUIDs_Daten.Contains(_Wiederfunde.Item(i).GUID_Daten) Then
                            Beobachtungen.Add(i + 1)
                        End If
                    Next i
                End If
                If Beobachtungen.Count = 0 Then
                    Return Nothing
                End If
                Dim v As Vector = GetZentralpunktVector(ZentralpunktWGS84)
                ' Sized for every selected row. Because iIndex fills the slots from the front,
                ' rows without a position leave Nothing slots only at the end.
                Dim Coords((Beobachtungen.Count - 1)) As Coordinate
                iIndex = 0
                For Each b As Integer In Beobachtungen
                    ' b = 0 stands for the Beringung and any other b for Wiederfund b - 1. A
                    ' position counts as present when either coordinate is non-zero, so a point
                    ' with only one zero coordinate is still kept.
                    If b = 0 Then
                        'Beringung
                        If _Beringung.xWGS84 <> 0 Or _Beringung.yWGS84 <> 0 Then
                            Coords(iIndex) = New Coordinate(_Beringung.xWGS84 + v.X,_Beringung.yWGS84 + v.Y)
                            iIndex += 1
                            ' xLast and yLast remember the last placed point. They matter only
                            ' when exactly one point was placed, where they build the Point or the
                            ' zero-length line.
                            xLast = _Beringung.xWGS84 + v.X
                            yLast = _Beringung.yWGS84 + v.Y
                        End If
                    Else
                        If _Wiederfunde(b - 1).xWGS84 <> 0 Or _Wiederfunde(b - 1).yWGS84 <> 0 Then
                            Coords(iIndex) = New Coordinate(_Wiederfunde(b - 1).xWGS84 + v.X,_Wiederfunde(b - 1).yWGS84 + v.Y)
                            iIndex += 1
                            xLast = _Wiederfunde(b - 1).xWGS84 + v.X
                            yLast = _Wiederfunde(b - 1).yWGS84 + v.Y
                        End If
                    End If
                Next
                If iIndex = 0 Then
                    Return Nothing
                End If
                If iIndex = 1 Then
                    ' ReturnEmptyLine lets callers that need line geometry get a two-point line of
                    ' zero length instead of a Point.
                    If ReturnEmptyLine Then
                        Dim l2Coords(1) As Coordinate
                        l2Coords(0) = New Coordinate(xLast,yLast)
                        l2Coords(1) = New Coordinate(xLast,yLast)
                        Return New LineString(l2Coords)
                    Else
                        Return New Point(xLast,yLast)
                    End If
                End If
                ' When every selected row had a position, the array is used as it is; otherwise
                ' its filled front part is copied into a shorter array. A Beringung plus three
                ' Wiederfunde, one of them at (0, 0), gives a length-4 array with three filled
                ' slots, which is copied into a length-3 array.
                If iIndex = Coords.Length Then
                    Return New LineString(Coords)
                Else
                    Dim lCoords((iIndex - 1)) As Coordinate
                    iIndex = 0
                    For i As Integer = 0 To Coords.Length - 1
                        If Not Coords(i) Is Nothing Then
                            lCoords(iIndex) = Coords(i)
                            iIndex += 1
                        End If
                    Next
                    Return New LineString(lCoords)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Measures the full track from Flugstrecke without a GUID filter or shift. A missing track, a
    ''' single Point or a failing GetAreaAndLength gives 0. Otherwise the second output of
    ''' GetAreaAndLength is returned, computed with SRID 4326, the WGS84 code matching the stored
    ''' coordinates.
    ''' </summary>
    Public ReadOnly Property Flugstrecke_Laenge() As Double
        Get
            Dim l1 As Double = Nothing
            Dim l2 As Double = Nothing
            Dim gisFunciton As New clsFunctions
            Dim gFlugstrecke As Geometry = Flugstrecke
            Try
                If gFlugstrecke Is Nothing Then
                    Return 0
                End If
                If gFlugstrecke.FeatureType = FeatureType.Point Then
                    Return 0
                End If
                If Not gisFunciton.GetAreaAndLength(Flugstrecke,4326,l1,l2) Then
                    Return 0
                End If
                Return l2
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Applies the same measurement to a geometry supplied by the caller, such as one from
    ''' SingleLinie or a filtered Flugstrecke. Coordinates are taken as WGS84, and Nothing, a Point
    ''' or a failure returns 0.
    ''' </summary>
    Public ReadOnly Property Flugstrecke_Laenge(ByVal Line As Geometry) As Double
        Get
            Dim l1 As Double = Nothing
            Dim l2 As Double = Nothing
            Dim gisFunciton As New clsFunctions
            Dim gFlugstrecke As Geometry = Line
            Try
                If gFlugstrecke Is Nothing Then
                    Return 0
                End If
                If gFlugstrecke.FeatureType = FeatureType.Point Then
                    Return 0
                End If
                If Not gisFunciton.GetAreaAndLength(gFlugstrecke,4326,l1,l2) Then
                    Return 0
                End If
                Return l2
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Combines the active filters into one parenthesised condition joined by AND, or returns an
    ''' empty string when none is set. The filter mode adds a Flag_Beringung test: Wiederfunde keeps
    ''' rows with 0 or NULL, Beringungen keeps 1 or -1, and BeringungenUndWiederfunde adds nothing.
    ''' Place and observer GUIDs are formatted for the connection, and ID_Art is added only above 0.
    ''' The condition tests single tblDaten rows, so each caller decides whether it limits rows or
    ''' the ring numbers they belong to.
    ''' </summary>
    Private ReadOnly Property WhereClause() As String
        Get
            Dim sb As New StringBuilder
            Select Case _Filter_Modus
                Case clsEnums.eBatBaseFilterModus.Wiederfunde
                    ' sb is still empty when the mode is examined, so only the first branch of
                    ' each mode case is ever reached.
                    If sb.ToString.Trim = "" Then
                        sb.Append("(Flag_Beringung=0 OR Flag_Beringung IS NULL)")
                    Else
                        sb.Append("AND (Flag_Beringung=0 OR Flag_Beringung IS NULL)")
                    End If

                Case clsEnums.eBatBaseFilterModus.Beringungen
                    If sb.ToString.Trim = "" Then
                        sb.Append("(Flag_Beringung IN (1,-1))")
                    Else
                        sb.Append("AND (Flag_Beringung IN (1,-1))")
                    End If

            End Select
            If _Filter_GUID_Ort.Trim <> "" Then
                If sb.ToString.Trim = "" Then
                    sb.Append("(GUID_Ort=" & FormatGUID(_Filter_GUID_Ort,_App.Database.OLEDBConnection,",",True) & ")")
                Else
                    sb.Append("AND (GUID_Ort=" & FormatGUID(_Filter_GUID_Ort,_App.Database.OLEDBConnection,",",True) & ")")
                End If
            End If
            If _Filter_GUID_Beobachter.Trim <> "" Then
                If sb.ToString.Trim = "" Then
                    sb.Append("(GUID_Beobachter=" & FormatGUID(_Filter_GUID_Beobachter,_App.Database.OLEDBConnection,",",True) & ")")
                Else
                    sb.Append("AND (GUID_Beobachter=" & FormatGUID(_Filter_GUID_Beobachter,_App.Database.OLEDBConnection,",",True) & ")")
                End If
            End If
            If _Filter_ID_Art > 0 Then
                If sb.ToString.Trim = "" Then
                    sb.Append("(ID_Art=" & _Filter_ID_Art & ")")
                Else
                    sb.Append("AND (ID_Art=" & _Filter_ID_Art & ")")
                End If
            End If
            If Not _Filter_Ringnummer.Trim = "" Then
                If sb.ToString.Trim = "" Then
                    ' Handles three ring-number forms, with * accepted in place of %. With
                    ' wildcards on and no pattern sign the match is a substring, so 123 becomes
                    ' LIKE '%123%'. With a * or % present the value is a LIKE pattern, so 12*4
                    ' becomes LIKE '12%4'. Otherwise the comparison is exact. Single quotes are
                    ' doubled in all three forms.
                    If Filter_Ringnummer_Wildcards And Not _Filter_Ringnummer.Replace("*","%").Contains("%") Then
                        sb.Append("(Ringnummer LIKE '%" & _Filter_Ringnummer.Replace("'","''") & "%')")
                    ElseIf _Filter_Ringnummer.Replace("*","%").Contains("%") Then
                        sb.Append("(Ringnummer LIKE '" & _Filter_Ringnummer.Replace("*","%").Replace("'","''") & "')")
                    Else
                        sb.Append("(Ringnummer='" & _Filter_Ringnummer.Replace("'","''") & "')")
                    End If
                Else
                    If Filter_Ringnummer_Wildcards And Not _Filter_Ringnummer.Replace("*","%").Contains("%") Then
                        sb.Append("AND (Ringnummer LIKE '%" & _Filter_Ringnummer.Replace("'","''") & "%')")
                    ElseIf _Filter_Ringnummer.Replace("*","%").Contains("%") Then
                        sb.Append("AND (Ringnummer LIKE '" & _Filter_Ringnummer.Replace("*","%").Replace("'","''") & "')")
                    Else
                        sb.Append("AND (Ringnummer='" & _Filter_Ringnummer.Replace("'","''") & "')")
                    End If
                End If
            End If
            ' The outer parentheses let callers append the result after AND without its inner ANDs
            ' mixing with their own conditions.
            If sb.ToString <> "" Then
                Return "(" & sb.ToString & ")"
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Returns the distinct non-empty ring numbers of ID_AddIn 13 rows that satisfy the current
    ''' filter, in the order the database returns them. An empty list means no connection, no match
    ''' or a failed query.
    ''' </summary>
    Public ReadOnly Property Ringnummern() As List(Of String)
        Get
            Dim lst As New List(Of String)
            Try
                If _App.Database.OLEDBConnection Is Nothing Then
                    Return lst
                End If
                Dim sql As String
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle
                        ' The Oracle branch leaves out the Ringnummer <> '' test, because Oracle
                        ' stores an empty string as NULL and NOT Ringnummer IS NULL already
                        ' excludes it.
                        sql = "SELECT DISTINCT(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                    Case Else
                        sql = "SELECT DISTINCT(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                End Select
                If Me.WhereClause.Trim <> "" Then
                    sql = sql & " AND " & WhereClause
                End If
                Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                If ds Is Nothing Then Return lst
                If ds.Tables(0).Rows.Count = 0 Then
                    Return lst
                End If
                For Each r As System.Data.DataRow In ds.Tables(0).Rows
                    ' Values that are blank after NZ and Trim are skipped, and Contains keeps each
                    ' value once. Values are added as read, without trimming.
                    If Standard.Components.clsGlobalFunctions.NZ(r("Ringnummer"),"").ToString.Trim <> "" Then
                        If Not lst.Contains(NZ(r("Ringnummer"),"")) Then
                            lst.Add(NZ(r("Ringnummer"),""))
                        End If
                    End If
                Next
                Return lst
            Catch ex As Exception
                Return lst
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached count from the last SetFilter, SetFilter_Ringnummer or ring-number
    ''' constructor call. ForceCount re-runs GetFilterCount and stores the fresh value. Changing a
    ''' filter through the single Filter_ properties does not update the cache until then.
    ''' </summary>
    Public ReadOnly Property CountInFilter(Optional ByVal ForceCount As Boolean = False) As Integer
        Get
            If ForceCount Then
                _Filter_Count = GetFilterCount()
            End If
            Return _Filter_Count
        End Get
    End Property

    ''' <summary>
    ''' Always queries the count for the current filter and, unlike CountInFilter, does not store it
    ''' in the cache.
    ''' </summary>
    Public ReadOnly Property CountFilterProperies() As Integer
        Get
            Return GetFilterCount()
        End Get
    End Property

    ''' <summary>
    ''' Creates an empty instance with no ring number loaded. _Beringung must exist before Clear
    ''' runs, because Clear writes into it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        _Beringung = New clsBatBaseBeringung(_App)
        _RingNummerFunctions = Nothing
        Clear()
    End Sub

    ''' <summary>
    ''' Computes the filter count with the default filter first, then Load_Ringnummer resolves the
    ''' number, following tblRingnummerHistory when it is an old one.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal Ringnummer As String)
        _App = Application
        _Beringung = New clsBatBaseBeringung(_App)
        _RingNummerFunctions = Nothing
        _Filter_Count = GetFilterCount()
        Call Load_Ringnummer(Ringnummer)
    End Sub

    ''' <summary>
    ''' Marks rows as trashed by setting Flag_Trash and storing each one as its own clsBeobachtung.
    ''' The Beringung is included whenever present, and the Wiederfunde only with DeleteWiederfunde.
    ''' Results are combined with And, so one failed Store makes the result False while the
    ''' remaining rows are still processed. The in-memory state is not reloaded afterwards.
    ''' </summary>
    Public Function Delete(ByVal DeleteWiederfunde As Boolean) As Boolean
        Dim b As clsBeobachtung = Nothing
        Dim l_OK As Boolean = True
        Try
            If _Ringnummer.Trim = "" Then
                Return False
            End If
            If Not Beringung_GUID_Daten.Trim = "" Then
                b = New clsBeobachtung(_App,Beringung_GUID_Daten)
                b.Flag_Trash = True
                l_OK = l_OK And b.Store(True)
            End If
            If DeleteWiederfunde Then
                For i As Integer = 0 To _Wiederfunde.Count - 1
                    If Not Wiederfund_GUID_Daten(i).Trim = "" Then
                        b = New clsBeobachtung(_App,Wiederfund_GUID_Daten(i))
                        b.Flag_Trash = True
                        l_OK = l_OK And b.Store(True)
                    End If
                Next
            End If
            Return l_OK
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts the mapped literature GUIDs, reading them on first use. An entry mapped from several
    ''' rows is counted once per row.
    ''' </summary>
    Public ReadOnly Property Mapping_Literatur_Items() As Integer
        Get
            If _Mapping_Literatur Is Nothing Then
                FillMappingLiteratur()
            End If
            Return _Mapping_Literatur.Count
        End Get
    End Property

    ''' <summary>
    ''' Joins the mapped GUIDs, each formatted for the connection, into a comma-separated list for
    ''' an SQL IN clause. An empty string means no mapping.
    ''' </summary>
    Public ReadOnly Property Mapping_Literatur_INSQL() As String
        Get
            If _Mapping_Literatur Is Nothing Then
                FillMappingLiteratur()
            End If
            If _Mapping_Literatur Is Nothing Then
                Return ""
            End If
            Dim sb As New StringBuilder
            For Each singleGUID As String In _Mapping_Literatur
                If sb.ToString = "" Then
                    sb.Append(FormatGUID(singleGUID,_App.Database.OLEDBConnection,",",True))
                Else
                    sb.Append("," & FormatGUID(singleGUID,_App.Database.OLEDBConnection,",",True))
                End If
            Next
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' Reads GUID_Literatur from tblLiteraturMapping for every tblDaten row carrying this ring
    ''' number, normalised by FormatGUID_Std, and keeps duplicates. The list is created before any
    ''' check, so an empty ring number or a failed query leaves an empty list rather than Nothing.
    ''' That empty list is not re-read until Clear resets it.
    ''' </summary>
    Private Function FillMappingLiteratur() As Boolean
        Try
            _Mapping_Literatur = New List(Of String)
            If _Ringnummer.Trim = "" Then
                Return False
            End If
            Dim dsM As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,"SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Ringnummer='" & _Ringnummer.Replace("'","''") & "' AND ID_AddIn=13)",_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
            If Not dsM Is Nothing AndAlso dsM.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In dsM.Tables(0).Rows
                    If (Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Literatur"),"")).ToString.Trim <> "" Then
                        _Mapping_Literatur.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(dr("GUID_Literatur").ToString))
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            _Mapping_Literatur.Clear()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Changing the order clears both date cursors and jumps to the first ring number in the new
    ''' order, because a position from the old order does not apply. The return value is
    ''' Load_First's.
    ''' </summary>
    Public Function SetSortModus(ByVal SortModus As clsEnums.eBatBaseSortModus) As Boolean
        _Sort_Modus = SortModus
        _Sort_Current_Date_Create = Nothing
        _Sort_Current_Datum = Nothing
        Return Load_First()
    End Function

    ''' <summary>
    ''' Counts Beringung rows (Flag_Beringung 1 or -1), not ring numbers. When the filter selects
    ''' rows with Flag_Beringung=0, adding it directly would contradict the Beringung test and count
    ''' nothing. Instead, a subquery picks the ring numbers of the matching rows; any other filter
    ''' is added directly. For example, Wiederfunde mode with ID_Art 5 counts Beringung rows whose
    ''' ring number has at least one Wiederfund of species 5.
    ''' </summary>
    Private Function GetFilterCount() As Integer
        Dim sql As String
        Dim sWhere As String
        Try
            If _App.Database.OLEDBConnection Is Nothing Then
                Return 0
            End If
            sWhere = Me.WhereClause
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    If sWhere.Trim = "" Then
                        sql = "SELECT COUNT(*) FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13 AND Flag_Beringung IN (1,-1)"
                    Else
                        sql = "SELECT COUNT(*) FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13 AND Flag_Beringung IN (1,-1)"
                        If Me.WhereClause.ToLower.Contains("Flag_Beringung=0".ToLower) Then
                            sql = sql & " AND Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE " & Me.WhereClause & ")"
                        Else
                            sql = sql & " AND " & Me.WhereClause
                        End If
                    End If
                Case Else
                    If sWhere.Trim = "" Then
                        sql = "SELECT COUNT(*) FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13 AND Flag_Beringung IN (1,-1)"
                    Else
                        sql = "SELECT COUNT(*) FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13 AND Flag_Beringung IN (1,-1)"
                        If Me.WhereClause.ToLower.Contains("Flag_Beringung=0".ToLower) Then
                            sql = sql & " AND Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE " & Me.WhereClause & ")"
                        Else
                            sql = sql & " AND " & Me.WhereClause
                        End If
                    End If
            End Select
            ' NZ turns a NULL scalar into 0, and any failure also returns 0.
            Return CInt(Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),0))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Replaces the whole filter: the Ringnummer condition is cleared, wildcards go back on, the
    ''' cached count is refreshed and the first matching ring number is loaded. The result is
    ''' Load_First's, which is False when nothing matches.
    ''' </summary>
    Public Function SetFilter(ByVal FilterModus As clsEnums.eBatBaseFilterModus,Optional ByVal ID_Art As Integer = 0,Optional ByVal GUID_Ort As String = "",Optional ByVal GUID_Beobachter As String = "") As Boolean
        Try
            _Filter_Modus = FilterModus
            _Filter_GUID_Beobachter = GUID_Beobachter
            _Filter_GUID_Ort = GUID_Ort
            _Filter_ID_Art = ID_Art
            _Filter_Ringnummer = ""
            _Filter_Ringnummer_Wildcards = True
            _Filter_Count = GetFilterCount()
            Return Load_First()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps only the ring-number condition active. The mode widens to both kinds of row, and
    ''' place, observer and species are cleared before the count is refreshed and the first match is
    ''' loaded.
    ''' </summary>
    Public Function SetFilter_Ringnummer(ByVal Ringnummer As String,Optional ByVal UseWildcards As Boolean = True) As Boolean
        Try
            _Filter_Modus = clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
            _Filter_GUID_Beobachter = ""
            _Filter_GUID_Ort = ""
            _Filter_ID_Art = Nothing
            _Filter_Ringnummer = Ringnummer
            _Filter_Ringnummer_Wildcards = UseWildcards
            _Filter_Count = GetFilterCount()
            Return Load_First()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the first ring number in the current sort order under the filter. DatumBeringung picks
    ''' from ringing rows with Flag_Beringung 1 or -1, and DateCreate from all rows. In both cases the
    ''' ring number must pass the filter, and rows are sorted by date, then ring number. The plain
    ''' order takes MIN(Ringnummer). Returns False when nothing matches, when the query fails, or
    ''' when the found row has an empty ring number.
    ''' </summary>
    Public Function Load_First() As Boolean
        Dim ds As DataSet
        Dim sql As String
        Dim sRingnummer As String
        Dim sWhere As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then
                Return False
            End If
            sWhere = Me.WhereClause
            Select Case _Sort_Modus
                Case clsEnums.eBatBaseSortModus.DatumBeringung
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Datum.HasValue Then
                                ' The fixed early date only gives the cursor a value when none is
                                ' set. This query does not use it, and the Datum of the found row
                                ' replaces it.
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            ' Oracle has no TOP, so the ordered query becomes an inline view and
                            ' ROWNUM < 2 keeps its first row. Ordering inside the view is what
                            ' makes that first row the earliest one.
                            sql = "SELECT * FROM (" & sql & " ORDER BY Datum,Ringnummer) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            ' SQL Server Compact gets TOP written with parentheses, while the Case
                            ' Else branch uses plain TOP 1 for the other systems.
                            sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum,Ringnummer"
                        Case Else
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum,Ringnummer"
                    End Select
                    ' Writes the exact SQL to the application's net log file before running it;
                    ' every Load_ method does the same.
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_First SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    ' If GetDataSet returns Nothing, this access raises an exception and the Catch
                    ' returns False.
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_First Ringnummer: " & sRingnummer)
                        ' The found row's date becomes the cursor for later Load_Next and
                        ' Load_Prev calls. A NULL Datum becomes an empty string that CDate cannot
                        ' convert, so the method then returns False without loading.
                        _Sort_Current_Datum = CDate(NZ(ds.Tables(0).Rows(0).Item("Datum"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        ' Load_Ringnummer sets _Ringnummer, the second half of the cursor key.
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case clsEnums.eBatBaseSortModus.DateCreate
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            ' DateCreate mode puts no Flag_Beringung test on the outer rows, so
                            ' any row of a matching ring number, Beringung or Wiederfund, can be
                            ' chosen by its Date_Create.
                            sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten"
                            sql = sql & " WHERE Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create,Ringnummer) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten"
                            sql = sql & " WHERE Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create,Ringnummer"
                        Case Else
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten"
                            sql = sql & " WHERE Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create,Ringnummer"
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_First SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_First Ringnummer: " & sRingnummer)
                        _Sort_Current_Date_Create = CDate(NZ(ds.Tables(0).Rows(0).Item("Date_Create"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case Else
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            ' Plain order keeps no cursor date; MIN over the rows passing the
                            ' filter gives the first ring number directly. When nothing matches,
                            ' ExecuteScalar returns NULL, NZ turns it into an empty string and the
                            ' method returns False.
                            sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                        Case Else
                            sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                    End Select
                    If sWhere.Trim <> "" Then
                        sql = sql & " AND " & sWhere
                    End If
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_First SQL: " & sql)
                    sRingnummer = CStr(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),""))
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_First Ringnummer: " & sRingnummer)
                    If sRingnummer.Trim = "" Then
                        Return False
                    End If
                    Return Load_Ringnummer(sRingnummer)
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Load_First with every ORDER BY descending and MAX in place of MIN for the plain
    ''' order, so it lands on the latest date or the highest ring number. It sets the same cursor
    ''' fields and follows the same return rules.
    ''' </summary>
    Public Function Load_Last() As Boolean
        Dim ds As DataSet
        Dim sql As String
        Dim sRingnummer As String
        Dim sWhere As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then
                Return False
            End If
            sWhere = Me.WhereClause
            Select Case _Sort_Modus
                Case clsEnums.eBatBaseSortModus.DatumBeringung
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = "SELECT * FROM (" & sql & " ORDER BY Datum DESC,Ringnummer DESC) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum DESC,Ringnummer DESC"
                        Case Else
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum DESC,Ringnummer DESC"
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last Ringnummer: " & sRingnummer)
                        _Sort_Current_Datum = CDate(NZ(ds.Tables(0).Rows(0).Item("Datum"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case clsEnums.eBatBaseSortModus.DateCreate
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten"
                            sql = sql & " WHERE Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create DESC,Ringnummer DESC) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten"
                            sql = sql & " WHERE Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create DESC,Ringnummer DESC"
                        Case Else
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten"
                            sql = sql & " WHERE Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create DESC,Ringnummer DESC"
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last Ringnummer: " & sRingnummer)
                        _Sort_Current_Date_Create = CDate(NZ(ds.Tables(0).Rows(0).Item("Date_Create"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case Else
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                        Case Else
                            sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last SQL: " & sql)
                    sRingnummer = CStr(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),""))
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last Ringnummer: " & sRingnummer)
                    If sRingnummer.Trim = "" Then
                        Return False
                    End If
                    Return Load_Ringnummer(sRingnummer)
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Steps forward from the current position. For the date orders the position is the pair
    ''' (cursor date, _Ringnummer): a row qualifies if its date is later, or equal with a greater
    ''' ring number, and the smallest qualifying pair wins. At (day 1, A200), with rows (day 1,
    ''' A100), (day 1, A300) and (day 2, A050), A300 is loaded. Plain order takes the smallest ring
    ''' number greater than _Ringnummer. When no row follows, False is returned and the loaded state
    ''' stays as it was.
    ''' </summary>
    Public Function Load_Next() As Boolean
        Dim ds As DataSet
        Dim sql As String = ""
        Dim sRingnummer As String = ""
        Dim sWhere As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then
                Return False
            End If
            sWhere = Me.WhereClause
            Select Case _Sort_Modus
                Case clsEnums.eBatBaseSortModus.DatumBeringung
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            ' FormatDate formats the cursor date for the connection, and the ring
                            ' number goes in as a quoted literal with quotes doubled. The IN
                            ' subquery limits candidates to ring numbers that pass the filter, and
                            ' only Beringung rows supply dates.
                            sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ((Datum=" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & " AND Ringnummer>'" & _Ringnummer.Replace("'","''") & "') OR Datum>" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & ") AND Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            ' Ordering ascending before taking one row picks the nearest successor
                            ' rather than just any later row.
                            sql = "SELECT * FROM (" & sql & " ORDER BY Datum,Ringnummer) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & " AND Ringnummer>'" & _Ringnummer.Replace("'","''") & "') OR Datum>" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & ") AND Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum,Ringnummer"
                        Case Else
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & " AND Ringnummer>'" & _Ringnummer.Replace("'","''") & "') OR Datum>" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & ") AND Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum,Ringnummer"
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Next SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last Ringnummer: " & sRingnummer)
                        ' The cursor date changes only after a row was found, so a step that finds
                        ' nothing keeps the old position.
                        _Sort_Current_Datum = CDate(NZ(ds.Tables(0).Rows(0).Item("Datum"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case clsEnums.eBatBaseSortModus.DateCreate
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            ' Date_Create comparisons pass True as FormatDate's third argument,
                            ' where the Datum queries pass False. Because every row of a ring
                            ' number takes part, a number with several rows is visited once per
                            ' row: with A created at t1 and t3 and B at t2, stepping from (t1, A)
                            ' gives B, then A again.
                            sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten WHERE ((Date_Create=" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & " AND Ringnummer>'" & _Ringnummer.Replace("'","''") & "') OR Date_Create>" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & ")"
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create,Ringnummer) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & " AND Ringnummer>'" & _Ringnummer.Replace("'","''") & "') OR Date_Create>" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & ")"
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create,Ringnummer"
                        Case Else
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & " AND Ringnummer>'" & _Ringnummer.Replace("'","''") & "') OR Date_Create>" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & ")"
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create,Ringnummer"
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Next SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last Ringnummer: " & sRingnummer)
                        _Sort_Current_Date_Create = CDate(NZ(ds.Tables(0).Rows(0).Item("Date_Create"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case Else
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            ' MIN of the ring numbers greater than the current one is the next
                            ' number in the database's string order. When nothing is greater, the
                            ' query returns NULL and the method returns False.
                            sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer > '" & _Ringnummer.Replace("'","''") & "' AND NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                        Case Else
                            sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer > '" & _Ringnummer.Replace("'","''") & "' AND NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Next SQL: " & sql)
                    sRingnummer = CStr(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),""))
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Last Ringnummer: " & sRingnummer)
                    If sRingnummer.Trim = "" Then
                        Return False
                    End If
                    Return Load_Ringnummer(sRingnummer)
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Load_Next with &lt; instead of &gt;, descending orders, and MAX of smaller ring
    ''' numbers in plain order, so it finds the nearest predecessor of the (cursor date,
    ''' _Ringnummer) position.
    ''' </summary>
    Public Function Load_Prev() As Boolean
        Dim ds As DataSet
        Dim sql As String
        Dim sRingnummer As String
        Dim sWhere As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then
                Return False
            End If
            sWhere = Me.WhereClause
            Select Case _Sort_Modus
                Case clsEnums.eBatBaseSortModus.DatumBeringung
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ((Datum=" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & " AND Ringnummer<'" & _Ringnummer.Replace("'","''") & "') OR Datum<" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & ") AND Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = "SELECT * FROM (" & sql & " ORDER BY Datum DESC,Ringnummer DESC) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & " AND Ringnummer<'" & _Ringnummer.Replace("'","''") & "') OR Datum<" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & ") AND Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum DESC,Ringnummer DESC"
                        Case Else
                            If Not _Sort_Current_Datum.HasValue Then
                                _Sort_Current_Datum = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & " AND Ringnummer<'" & _Ringnummer.Replace("'","''") & "') OR Datum<" & FormatDate(_Sort_Current_Datum,_App.Database.OLEDBConnection,False,False) & ") AND Flag_Beringung IN (1,-1) "
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Datum DESC,Ringnummer DESC"
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Prev SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Prev Ringnummer: " & sRingnummer)
                        _Sort_Current_Datum = CDate(NZ(ds.Tables(0).Rows(0).Item("Datum"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case clsEnums.eBatBaseSortModus.DateCreate
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten WHERE ((Date_Create=" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & " AND Ringnummer<'" & _Ringnummer.Replace("'","''") & "') OR Date_Create<" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & ")"
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create DESC,Ringnummer DESC) WHERE ROWNUM < 2"
                        Case eDBMS.eSQLServerCompact
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & " AND Ringnummer<'" & _Ringnummer.Replace("'","''") & "') OR Date_Create<" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & ")"
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create DESC,Ringnummer DESC"
                        Case Else
                            If Not _Sort_Current_Date_Create.HasValue Then
                                _Sort_Current_Date_Create = New Date(1900,1,1)
                            End If
                            sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & " AND Ringnummer<'" & _Ringnummer.Replace("'","''") & "') OR Date_Create<" & FormatDate(_Sort_Current_Date_Create,_App.Database.OLEDBConnection,True,False) & ")"
                            sql = sql & " AND Ringnummer IN ("
                            sql = sql & "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                            sql = sql & ")"
                            sql = sql & " ORDER BY Date_Create DESC,Ringnummer DESC"
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Prev SQL: " & sql)
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                    If ds.Tables(0).Rows.Count = 0 Then
                        Return False
                    Else
                        sRingnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"),""))
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Prev Ringnummer: " & sRingnummer)
                        _Sort_Current_Date_Create = CDate(NZ(ds.Tables(0).Rows(0).Item("Date_Create"),""))
                        If sRingnummer.Trim = "" Then
                            Return False
                        End If
                        Return Load_Ringnummer(sRingnummer)
                    End If
                Case Else
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer < '" & _Ringnummer.Replace("'","''") & "' AND NOT Ringnummer IS NULL AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                        Case Else
                            sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer < '" & _Ringnummer.Replace("'","''") & "' AND NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
                            If sWhere.Trim <> "" Then
                                sql = sql & " AND " & sWhere
                            End If
                    End Select
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Prev SQL: " & sql)
                    sRingnummer = CStr(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),""))
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Load_Prev Ringnummer: " & sRingnummer)
                    If sRingnummer.Trim = "" Then
                        Return False
                    End If
                    Return Load_Ringnummer(sRingnummer)
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the loaded state and normalises the number by removing dots and spaces. It then
    ''' checks tblRingnummerHistory, and if the number was used earlier, the linked row's current
    ''' Ringnummer is loaded instead. For example, A 12.345 becomes A12345, and if history links
    ''' A12345 to a row now numbered B999, B999 is loaded. A number found nowhere still returns
    ''' True, with an empty Beringung and no Wiederfunde, so check HasBeringung and HasWiederfunde
    ''' afterwards.
    ''' </summary>
    Public Function Load_Ringnummer(ByVal NewRingnummer As String) As Boolean
        Try
            Call Clear()
            NewRingnummer = NewRingnummer.Replace(".","").Replace(" ","").Trim
            Dim sGUID As String = FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,"GUID_Daten","tblRingnummerHistory","Ringnummer='" & NewRingnummer.Replace("'","''") & "'",_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),"").ToString)
            Dim sDatenRingnummer As String
            If sGUID.Trim <> "" Then
                ' When the GUID from history no longer exists in tblDaten, this gives an empty
                ' string, and ReadFromDatabase then leaves the instance empty.
                sDatenRingnummer = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,"Ringnummer","tblDaten","GUID_Daten=" & FormatGUID(sGUID,_App.Database.OLEDBConnection,",",True),_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),"")
            Else
                sDatenRingnummer = NewRingnummer.Trim
            End If
            _Ringnummer = sDatenRingnummer.Trim
            ReadFromDatabase()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the ring number that the given tblDaten row carries, whichever role the row plays. A
    ''' row without a ring number, or an unknown GUID, empties _Ringnummer and returns False. The
    ''' number is taken as stored, without the history lookup or normalisation of Load_Ringnummer.
    ''' </summary>
    Public Function Load_GUID_Daten(ByVal GUID_Daten As String) As Boolean
        Try
            Call Clear()
            Dim sDatenRingnummer As String = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,"Ringnummer","tblDaten","GUID_Daten=" & FormatGUID(GUID_Daten,_App.Database.OLEDBConnection,",",True),_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),"")
            If sDatenRingnummer.Trim = "" Then
                _Ringnummer = ""
                Return False
            End If
            _Ringnummer = sDatenRingnummer.Trim
            ReadFromDatabase()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Renumbers every ID_AddIn 13 row of the loaded ring number. It needs a Beringung whose GUID
    ''' is non-empty and not Guid.Empty, and the new number must not already exist for BatBase.
    ''' Without a Beringung, only the in-memory _Ringnummer changes and False is returned. The old
    ''' number is stored in tblRingnummerHistory under the Beringung's GUID before the update, so
    ''' Load_Ringnummer can follow it later. Afterwards the state is reloaded and the additional
    ''' data refreshed.
    ''' </summary>
    Public Function ChangeRingnummer(ByVal NewRingnummer As String,Optional InsertToRingnummerHistory As Boolean = True) As Boolean
        Dim sDate As String
        Dim sSQL As String
        Dim sZentrale As String
        Try
            NewRingnummer = NewRingnummer.Replace(".","").Replace(" ","").Trim
            If _Beringung.GUID_Daten.Trim = "" Then
                _Ringnummer = NewRingnummer
                Return False
            End If
            If GUID_Equal(_Beringung.GUID_Daten,Guid.Empty.ToString) Then
                Return False
            End If
            ' ExistRingnummer runs after normalisation, so A 12.345 and A12345 count as the same
            ' number.
            If RingNummerFunctions.ExistRingnummer(NewRingnummer,clsEnums.eAddInType.BatBase) Then
                Return False
            End If
            If InsertToRingnummerHistory Then
                sSQL = "INSERT INTO tblRingnummerHistory (GUID_RingHistory,GUID_Daten,Ringnummer,Flag_Status) VALUES ("
                sSQL = sSQL & FormatGUID(System.Guid.NewGuid.ToString,_App.Database.OLEDBConnection,",",True) & ","
                sSQL = sSQL & FormatGUID(_Beringung.GUID_Daten,_App.Database.OLEDBConnection,",",True) & ","
                ' _Ringnummer still holds the old number here. It is reassigned only after the
                ' UPDATE, which also uses it in its WHERE clause.
                sSQL = sSQL & "'" & _Ringnummer.Replace("'","''") & "',0)"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection,sSQL,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction)
            End If
            ' RingNummerFunctions derives Zentrale from the new number, and it is written together
            ' with a Date_Changed of the current time formatted for the connection.
            sZentrale = RingNummerFunctions.GetZentrale(NewRingnummer,clsEnums.eAddInType.BatBase)
            sDate = FormatDate(Now,_App.Database.OLEDBConnection,False,False)
            sSQL = "UPDATE tblDaten SET Ringnummer='" & NewRingnummer.Replace("'","''") & "',Zentrale='" & sZentrale.Replace("'","''") & "',Date_Changed=" & sDate
            sSQL = sSQL & " WHERE Ringnummer='" & _Ringnummer.Replace("'","''") & "' AND ID_AddIn=13"
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection,sSQL,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction)
            _Ringnummer = NewRingnummer
            ReadFromDatabase()
            UpdateZusatzData()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves one Wiederfund row to a different ring number; the GUID must be among the loaded
    ''' Wiederfunde, otherwise False is returned. Only that row is updated, with the Zentrale
    ''' derived for the new number. The old number is read from the row before the update, and the
    ''' additional data is refreshed for both numbers. After ReadFromDatabase the moved row is gone
    ''' from _Wiederfunde unless the new number equals the loaded one.
    ''' </summary>
    Public Function ChangeRingnummer_Wiederfund(ByVal GUID_Daten As String,ByVal NewRingnummer As String) As Boolean
        Dim bExist As Boolean = False
        Dim sSQL As String
        Dim sZentrale As String
        Dim sOldRingnumemr As String
        Dim sDate As String
        Try
            NewRingnummer = NewRingnummer.Replace(".","").Replace(" ","").Trim
            For i As Integer = 0 To Wiederfunde_Count - 1
                If GUID_Equal(Wiederfund_GUID_Daten(i),GUID_Daten) Then
                    bExist = True
                    Exit For
                End If
            Next i
            If Not bExist Then
                Return False
            End If
            sOldRingnumemr = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,"Ringnummer","tblDaten","GUID_Daten=" & FormatGUID(GUID_Daten,_App.Database.OLEDBConnection,",",True),0,Nothing),""))
            sZentrale = RingNummerFunctions.GetZentrale(NewRingnummer,clsEnums.eAddInType.BatBase)
            sDate = FormatDate(Now,_App.Database.OLEDBConnection,False,False)
            sSQL = "UPDATE tblDaten SET Ringnummer='" & NewRingnummer.Replace("'","''") & "',Zentrale='" & sZentrale.Replace("'","''") & "',Date_Changed=" & sDate
            sSQL = sSQL & " WHERE GUID_Daten=" & FormatGUID(GUID_Daten,_App.Database.OLEDBConnection,",",True)
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection,sSQL,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction)
            ReadFromDatabase()
            ' Both numbers are refreshed because the row leaves one set and joins the other.
            RingNummerFunctions.UpdateZusatzData_BatBase("Ringnummer='" & sOldRingnumemr.Replace("'","''") & "'",False,True,Nothing)
            RingNummerFunctions.UpdateZusatzData_BatBase("Ringnummer='" & NewRingnummer.Replace("'","''") & "'",False,True,Nothing)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the in-memory state for _Ringnummer in a fixed order. It refreshes additional data
    ''' if any is flagged invalid, reads the Beringung, reads the Wiederfunde by Datum, then
    ''' collects old numbers from tblRingnummerHistory for all GUIDs found. Errors are swallowed, so
    ''' a failure part-way leaves whatever was loaded up to that point.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim sb As New StringBuilder
        Dim sGUID As String
        Dim ds As DataSet
        Dim oBeringung As clsBatBaseBeringung
        Dim sql As String = ""
        Try

            Call Clear()
            ' An empty number leaves a fresh empty Beringung, so HasBeringung reports False.
            If _Ringnummer.Trim = "" Then
                _Beringung = New clsBatBaseBeringung(_App)
                Return
            End If
            Call Standard.Components.clsGlobalFunctions.WriteLogLineToFile(_App.System.NetLogFile,"Beringungen ReadFromDatabase")
            'Daten aktualisieren
            sql = "SELECT COUNT(*) AS Anzahl FROM tblDaten LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten WHERE Ringnummer LIKE '" & _Ringnummer.Replace("'","''") & "' AND ID_AddIn=13 AND Flag_BatBaseDataValid=0"
            ' Whenever a row of this number has Flag_BatBaseDataValid=0 in tblDatenZusatz,
            ' UpdateZusatzData runs before any row is read.
            If _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,sql,_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction) > 0 Then
                Call Me.UpdateZusatzData()
            End If

            ' DLookup returns one GUID. If several rows were flagged as Beringung, only this one
            ' becomes _Beringung, and the others appear in neither list because the Wiederfund
            ' query excludes flagged rows.
            sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,"GUID_Daten","tblDaten","Ringnummer='" & _Ringnummer.Replace("'","''") & "' AND Flag_Beringung IN (1,-1) AND ID_AddIn=13",_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction),"").ToString
            If sGUID.Trim <> "" Then
                _Beringung = New clsBatBaseBeringung(_App,sGUID,_Ringnummer)
                ' sb collects every loaded GUID as a comma-separated list of formatted literals
                ' for the later IN query.
                If sb.ToString.Trim = "" Then
                    sb.Append(FormatGUID(sGUID,_App.Database.OLEDBConnection,",",True))
                Else
                    sb.Append("," & FormatGUID(sGUID,_App.Database.OLEDBConnection,",",True))
                End If
            Else
                _Beringung = New clsBatBaseBeringung(_App,"",_Ringnummer)
            End If
            ' Ordering by Datum fixes the Wiederfund indexes used everywhere else, so index 0 is
            ' the earliest Wiederfund.
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,"SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE Ringnummer='" & _Ringnummer.Replace("'","''") & "' AND (Flag_Beringung=0 OR Flag_Beringung IS NULL) AND ID_AddIn=13 ORDER BY Datum",_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
            For Each dr As DataRow In ds.Tables(0).Rows
                sGUID = (NZ(dr("GUID_Daten"),"")).ToString
                If sGUID.Trim <> "" Then
                    oBeringung = New clsBatBaseBeringung(_App,sGUID,_Ringnummer)
                    _Wiederfunde.Add(oBeringung)
                    If sb.ToString.Trim = "" Then
                        sb.Append(FormatGUID(sGUID,_App.Database.OLEDBConnection,",",True))
                    Else
                        sb.Append("," & FormatGUID(sGUID,_App.Database.OLEDBConnection,",",True))
                    End If
                End If
            Next
            If sb.ToString.Trim <> "" Then
                ' Runs only when at least one GUID was found, because an empty IN () is not valid
                ' SQL. Empty history entries are skipped and duplicates are kept.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,"SELECT Ringnummer AS Ringnummer FROM tblRingnummerHistory WHERE GUID_Daten IN (" & sb.ToString & ")",_App.Database.CommandTimeOut,False,_App.Database.OLEDBTransaction)
                For Each dr As DataRow In ds.Tables(0).Rows
                    If NZ(dr("Ringnummer"),"") <> "" Then
                        _AlteRingnummern.Add(CStr(NZ(dr("Ringnummer"),"")))
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Delegates to RingNummerFunctions for the loaded number: first the additional-data update for
    ''' rows with this Ringnummer, then the Zentrale maintenance. It does not reload the in-memory
    ''' state.
    ''' </summary>
    Public Sub UpdateZusatzData()
        RingNummerFunctions.UpdateZusatzData_BatBase("Ringnummer='" & _Ringnummer.Replace("'","''") & "'",False,True,Nothing)
        RingNummerFunctions.DataMaintenance_Zentrale(_Ringnummer,clsEnums.eAddInType.BatBase)
    End Sub

    ''' <summary>
    ''' Resets the loaded data but keeps the same _Beringung object, empties both lists, and drops
    ''' the cached Dataset and literature mapping so they are rebuilt for the next number.
    ''' _Ringnummer, the filters, the sort state and the cached count are left alone, since the
    ''' paging queries rely on them between loads.
    ''' </summary>
    Private Sub Clear()
        _Beringung.GUID_Daten = ""
        _Beringung.xWGS84 = Nothing
        _Beringung.yWGS84 = Nothing
        _Beringung.Datum = Nothing
        _Beringung.GUID_Beobachter = ""
        _Beringung.GUID_Ort = ""
        _Beringung.ID_Art = Nothing
        _Beringung.Bemerkung = ""
        _Beringung.ID_Alter = Nothing
        _Beringung.ID_Habitat = Nothing
        _Beringung.ID_Quartiertyp = Nothing
        _Beringung.ID_Reproduktion = Nothing
        _Beringung.ID_Verhalten = Nothing
        _Beringung.ID_Verwendung = Nothing
        _Beringung.LenUnterarm = Nothing
        _Beringung.Masse = Nothing
        _Wiederfunde.Clear()
        _AlteRingnummern.Clear()
        _Dataset = Nothing
        _Mapping_Literatur = Nothing
    End Sub

    ''' <summary>
    ''' Makes the given row the Beringung of the loaded number. Any current Beringung is first
    ''' stored with Flag_Beringung False, which turns it into a Wiederfund. The target row is then
    ''' flagged and given _Ringnummer, so a row from another number is pulled into this one. History
    ''' entries of the old Beringung's GUID move to the new one, keeping old numbers attached. Store
    ''' results are not checked; only an exception returns False.
    ''' </summary>
    Public Function SetBeringung(ByVal GUID_Daten As String) As Boolean
        Dim sGUID_Alt As String = ""
        Dim o As clsBeobachtung
        Try
            If _Ringnummer.Trim = "" Then
                Return False
            End If
            If Not _Beringung.GUID_Daten.Trim = "" Then
                sGUID_Alt = _Beringung.GUID_Daten
                o = New clsBeobachtung(_App,FormatGUID_Std(_Beringung.GUID_Daten.Trim))
                With o
                    .Flag_Beringung = False
                    .Store(True)
                End With
            End If
            o = New clsBeobachtung(_App,FormatGUID_Std(GUID_Daten))
            With o
                .Flag_Beringung = True
                .Ringnummer = _Ringnummer
                .Store(True)
            End With
            'GUID_Daten in tblRingnummerHistory aktualisieren
            If Not sGUID_Alt.Trim = "" Then
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection,"UPDATE tblRingnummerHistory SET GUID_Daten=" & FormatGUID(o.GUID_Daten,_App.Database.OLEDBConnection,",",True) & " WHERE GUID_Daten=" & FormatGUID(sGUID_Alt,_App.Database.OLEDBConnection,",",True),_App.Database.CommandTimeOut,_App.Database.OLEDBTransaction)
            End If
            Call ReadFromDatabase()
            Call UpdateZusatzData()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a new Beringung row for the loaded number. It refuses when no number is loaded, when
    ''' a Beringung already exists, or when CheckData finds a row with the same date, place and
    ''' observer. ID_Alter defaults to 0. The state is reloaded afterwards, so the new row becomes
    ''' _Beringung.
    ''' </summary>
    Public Function AddBeringung(ByVal Datum As Date,ByVal GUID_Ort As String,ByVal GUID_Beringer As String,ByVal ID_Art As Integer,Optional ByVal ID_Alter As Integer = 0) As Boolean
        Dim o As clsBeobachtung
        Try
            If _Ringnummer.Trim = "" Then
                Return False
            End If
            If Not _Beringung.GUID_Daten.Trim = "" Then
                Return False
            End If
            If Not CheckData(Datum,FormatGUID_Std(GUID_Ort),FormatGUID_Std(GUID_Beringer)) Then
                Return False
            End If
            o = New clsBeobachtung(_App)
            With o
                .ID_Art = ID_Art
                .Datum = Datum
                .GUID_Ort = FormatGUID_Std(GUID_Ort)
                .GUID_Beobachter = FormatGUID_Std(GUID_Beringer)
                .Flag_Beringung = True
                .Ringnummer = _Ringnummer
                .ID_Alter = ID_Alter
                .Store(True)
            End With
            Call ReadFromDatabase()
            Call UpdateZusatzData()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns an existing row into a Wiederfund of the loaded number by clearing its Flag_Beringung
    ''' and assigning _Ringnummer. It returns the row's index in the reloaded, date-ordered
    ''' _Wiederfunde. It returns -1 when no number is loaded, when the row is missing after the
    ''' reload, or on error. Passing the current Beringung's GUID demotes it and leaves the number
    ''' without a Beringung.
    ''' </summary>
    Public Function SetWiederfund(ByVal GUID_Daten As String) As Integer
        Dim o As clsBeobachtung
        Try
            If _Ringnummer.Trim = "" Then
                Return -1
            End If
            o = New clsBeobachtung(_App,FormatGUID_Std(GUID_Daten))
            With o
                .Flag_Beringung = False
                .Ringnummer = _Ringnummer
                .Store(True)
            End With
            Call ReadFromDatabase()
            Call UpdateZusatzData()
            For i As Integer = 0 To _Wiederfunde.Count - 1
                If GUID_Equal(_Wiederfunde(i).GUID_Daten,GUID_Daten) Then
                    Return i
                End If
            Next
            Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Adds a new Wiederfund row after the same duplicate check as AddBeringung. The species is
    ''' copied from the Beringung when it is above 0, so ID_Art is used only when the Beringung has
    ''' none. The return value is the new row's index in the date-ordered list, which shifts later
    ''' Wiederfunde up by one. With Wiederfunde on days 1 and 5, a new one on day 3 returns 1.
    ''' </summary>
    Public Function AddWiederfund(ByVal Datum As Date,ByVal GUID_Ort As String,ByVal GUID_Beringer As String,Optional ByVal ID_Art As Integer = 0) As Integer
        Dim sGUID_Beobachtung As String = ""
        Dim o As clsBeobachtung
        Try
            If _Ringnummer.Trim = "" Then
                Return -1
            End If
            If Not CheckData(Datum,FormatGUID_Std(GUID_Ort),FormatGUID_Std(GUID_Beringer)) Then
                Return -1
            End If
            o = New clsBeobachtung(_App)
            With o
                If _Beringung.ID_Art > 0 Then
                    .ID_Art = _Beringung.ID_Art
                Else
                    .ID_Art = ID_Art
                End If
                .Datum = Datum
                .GUID_Ort = FormatGUID_Std(GUID_Ort)
                .GUID_Beobachter = FormatGUID_Std(GUID_Beringer)
                .Flag_Beringung = False
                .Ringnummer = _Ringnummer
                .Store(True)
                ' The GUID is read after Store and kept in normalised form so the row can be found
                ' again after the reload.
                sGUID_Beobachtung = FormatGUID_Std(.GUID_Daten)
            End With
            Call ReadFromDatabase()
            Call UpdateZusatzData()
            For i As Integer = 0 To _Wiederfunde.Count - 1
                If GUID_Equal(_Wiederfunde(i).GUID_Daten,sGUID_Beobachtung) Then
                    Return i
                End If
            Next
            Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Rejects a new row that would duplicate an existing one: it returns False when the Beringung
    ''' or any Wiederfund already has exactly this Datum with the same place and observer after
    ''' FormatGUID_Std. Dates compare including the time part, so the same day at another time
    ''' passes. Any error also returns False, which callers treat as a refusal.
    ''' </summary>
    Public Function CheckData(ByVal Datum As Date,ByVal GUID_Ort As String,ByVal GUID_Beringer As String) As Boolean
        Try
            If Not _Beringung.GUID_Daten.Trim = "" Then
                If _Beringung.Datum = Datum AndAlso FormatGUID_Std(_Beringung.GUID_Ort) = FormatGUID_Std(GUID_Ort) AndAlso FormatGUID_Std(_Beringung.GUID_Beobachter) = FormatGUID_Std(GUID_Beringer) Then
                    Return False
                End If
            End If
            If Me.HasWiederfunde Then
                For i As Integer = 0 To _Wiederfunde.Count - 1
                    If _Wiederfunde.Item(i).Datum = Datum AndAlso FormatGUID_Std(_Wiederfunde.Item(i).GUID_Ort) = FormatGUID_Std(GUID_Ort) AndAlso FormatGUID_Std(_Wiederfunde.Item(i).GUID_Beobachter) = FormatGUID_Std(GUID_Beringer) Then
                        Return False
                    End If
                Next i
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
