' Holds one ring number's observations at a time, loaded from tblDaten: the earliest row with
' ID_FundTyp 540 becomes the Beringung, and every other row of that number, ordered by Datum,
' becomes a Wiederfund. Load_First, Load_Last, Load_Next and Load_Prev pick a ring number under
' the current filter (WhereClause) and sort mode. They use _Ringnummer and the _Sort_Current_*
' dates as a cursor, and each successful call ends in Load_Ringnummer, which rebuilds the state
' through ReadFromDatabase. Most mutating methods write through clsBeobachtung or direct SQL, then
' call ReadFromDatabase and UpdateZusatzData so the lists match the database again. Geometry
' members turn the loaded WGS84 coordinates into NetTopologySuite lines, optionally shifted onto a
' chosen central point. Cached values are dropped by Clear or the Application setter and rebuilt
' on their next access.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Mathematics

''' <summary>
''' The object stays alive while the user moves from ring number to ring number. Only _Ringnummer,
''' the sort cursor and the filter fields carry over between loads; everything else is cleared and
''' refilled by ReadFromDatabase.
''' </summary>
Public Class clsBatBaseBeobachtungen

#Region "Fields"


#Region "Private"
  ''' <summary>
  ''' Every query, lookup and lazily created helper goes through this application object. Replacing
  ''' it through the Application property also replaces _Beringung and drops the BatBaseFunctions
  ''' helper.
  ''' </summary>
  Private _App As clsApplication

  ''' <summary>
  ''' This is the ring number currently loaded, and the key of every per-ring query in this class.
  ''' An empty value means nothing is loaded, and most mutators then refuse to act. Load_Next and
  ''' Load_Prev also compare it with &gt; and &lt; as the second half of their cursor.
  ''' </summary>
  Private _Ringnummer As String = ""
  ''' <summary>
  ''' ReadFromDatabase fills this with the tblRingnummerHistory numbers linked to any loaded
  ''' GUID_Daten, and Clear empties it. The property hands out this same list object, not a copy.
  ''' </summary>
  Private _AlteRingnummern As New List(Of String)
  ''' <summary>
  ''' This holds the number of tblKorrekturInformationen rows with ID_KorrekturTyp from 101 to 199
  ''' for the loaded GUIDs. ReadFromDatabase sets it, and Clear resets it to 0.
  ''' </summary>
  Private _CountErrors As Integer = 0

  ''' <summary>
  ''' After construction this is never Nothing. Clear blanks its fields in place, and
  ''' ReadFromDatabase swaps in a new object. HasBeringung reads only whether its GUID_Daten is
  ''' blank.
  ''' </summary>
  Private _Beringung As clsBatBaseBeobachtung
  ''' <summary>
  ''' This is created lazily by the Dataset property from the current _Ringnummer. Clear sets it
  ''' back to Nothing, so the next access builds it for the newly loaded ring number.
  ''' </summary>
  Private _Dataset As clsBatBaseDataset = Nothing
  Private _BatBaseFunctions As clsBatBaseFunctions = Nothing
  Private _CheckBeobachtung As clsCheckBatBaseBeobachtung = Nothing

  ''' <summary>
  ''' The list is in ascending Datum order, as ReadFromDatabase queries it. The geometry methods
  ''' number positions as 0 for the Beringung and i + 1 for _Wiederfunde(i), so a combined index n
  ''' maps to _Wiederfunde(n - 1).
  ''' </summary>
  Private _Wiederfunde As New List(Of clsBatBaseBeobachtung)

  ''' <summary>
  ''' The sort mode selects which query family the Load_* methods use. Only SetSortModus changes it,
  ''' and that call also resets the cursor dates.
  ''' </summary>
  Private _Sort_Modus As eBatBaseSortModus = eBatBaseSortModus.Ringnummer
  ''' <summary>
  ''' This is the cursor date for the Beringungsdatum mode. It is Nothing until the first
  ''' navigation, defaults to 1900-01-01 when first needed, and is then overwritten with the Datum
  ''' of each row found.
  ''' </summary>
  Private _Sort_Current_Datum As System.Nullable(Of DateTime) = Nothing
  ''' <summary>
  ''' This is the cursor for the Erfassungsdatum mode, kept the same way from the Date_Create
  ''' column.
  ''' </summary>
  Private _Sort_Current_Date_Create As System.Nullable(Of DateTime) = Nothing

  ''' <summary>
  ''' The filter fields feed WhereClause. The public setters only store values. SetFilter and
  ''' SetFilter_Ringnummer also refresh _Filter_Count and reload the first ring number.
  ''' </summary>
  Private _Filter_Modus As eBatBaseFilterModus = eBatBaseFilterModus.BeringungenUndWiederfunde
  Private _Filter_GUID_Beobachter As String = ""
  Private _Filter_GUID_Ort As String = ""
  Private _Filter_ID_Art As Integer = 0
  Private _Filter_Ringnummer As String = ""
  ''' <summary>
  ''' When this is True and the filter text has no * or %, the ring number filter becomes a
  ''' substring match (LIKE '%text%').
  ''' </summary>
  Private _Filter_Ringnummer_Wildcards As Boolean = True
  ''' <summary>
  ''' This is the cached result of GetFilterCount, returned by CountInFilter unless a recount is
  ''' forced.
  ''' </summary>
  Private _Filter_Count As Integer = 0

  'Mapping Literatur
  Private _Mapping_Literatur As List(Of String) = Nothing
#End Region
#End Region

#Region "Private Properties"
  ''' <summary>
  ''' The checker is created on first use so that it picks up the _App current at that moment.
  ''' </summary>
  Private ReadOnly Property CheckBeobachtung As clsCheckBatBaseBeobachtung
    Get
      If (_CheckBeobachtung Is Nothing) Then _CheckBeobachtung = New clsCheckBatBaseBeobachtung(_App)
      Return _CheckBeobachtung
    End Get
  End Property

  ''' <summary>
  ''' The helper is created lazily and is dropped by the Application setter, so the next access
  ''' rebuilds it with the new application object.
  ''' </summary>
  Private ReadOnly Property BatBaseFunctions As clsBatBaseFunctions
    Get
      If (_BatBaseFunctions Is Nothing) Then _BatBaseFunctions = New clsBatBaseFunctions(_App)
      Return _BatBaseFunctions
    End Get
  End Property

#End Region

#Region "Properties allgemein"
  Public ReadOnly Property Sort_Modus As eBatBaseSortModus
    Get
      Return _Sort_Modus
    End Get
  End Property

  ''' <summary>
  ''' Setting this alone does not recount or reload anything. The new value only affects WhereClause
  ''' the next time a Load_* method or GetFilterCount runs.
  ''' </summary>
  Public Property Filter_Modus As eBatBaseFilterModus
    Get
      Return _Filter_Modus
    End Get
    Set(value As eBatBaseFilterModus)
      _Filter_Modus = value
    End Set
  End Property

  Public Property Filter_ID_Art As Integer
    Get
      Return _Filter_ID_Art
    End Get
    Set(value As Integer)
      _Filter_ID_Art = value
    End Set
  End Property

  Public Property Filter_Ringnummer As String
    Get
      Return _Filter_Ringnummer
    End Get
    Set(value As String)
      ' The value is trimmed before storage. A Nothing value would throw NullReferenceException at
      ' .Trim, and the same applies to the two GUID filter setters below.
      _Filter_Ringnummer = value.Trim
    End Set
  End Property

  Public Property Filter_Ringnummer_Wildcards As Boolean
    Get
      Return _Filter_Ringnummer_Wildcards
    End Get
    Set(value As Boolean)
      _Filter_Ringnummer_Wildcards = value
    End Set
  End Property


  Public Property Filter_GUID_Ort As String
    Get
      Return _Filter_GUID_Ort
    End Get
    Set(value As String)
      _Filter_GUID_Ort = value.Trim
    End Set
  End Property

  Public Property Filter_GUID_Beobachter As String
    Get
      Return _Filter_GUID_Beobachter
    End Get
    Set(value As String)
      _Filter_GUID_Beobachter = value.Trim
    End Set
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      ' Only the Beringung is replaced, with an empty observation bound to the new application.
      ' _Ringnummer and _Wiederfunde keep their old contents until the next load.
      _App = value
      _Beringung = New clsBatBaseBeobachtung(_App)
      _BatBaseFunctions = Nothing
    End Set
  End Property

  Public ReadOnly Property Dataset As clsBatBaseDataset
    Get
      ' The first read after a load builds the dataset for the current _Ringnummer. Later reads
      ' return the same instance until Clear discards it.
      If (_Dataset Is Nothing) Then _Dataset = New clsBatBaseDataset(_App, _Ringnummer)
      Return _Dataset
    End Get
  End Property

  Public ReadOnly Property Ringnummer As String
    Get
      Return _Ringnummer
    End Get
  End Property

  Public ReadOnly Property CountErrors As Integer
    Get
      Return _CountErrors
    End Get
  End Property

  Public ReadOnly Property AlteRingnummern As List(Of String)
    Get
      Return _AlteRingnummern
    End Get
  End Property

  Public ReadOnly Property HasBeringung As Boolean
    Get
      ' A Beringung counts as present only when a GUID_Daten was found for it. ReadFromDatabase
      ' constructs it with "" when no matching row exists, so this is then False.
      If (_Beringung.GUID_Daten.Trim = "") Then Return False
      Return True
    End Get
  End Property

  Public ReadOnly Property HasWiederfunde As Boolean
    Get
      If (_Wiederfunde.Count > 0) Then Return True
      Return False
    End Get
  End Property

  Public ReadOnly Property Wiederfunde_Count As Integer
    Get
      Return _Wiederfunde.Count
    End Get
  End Property

  Public ReadOnly Property Beringung_GUID_Daten As String
    Get
      ' The GUID is normalised with FormatGUID_Std, so callers can compare it with other values
      ' from the same formatter.
      Return clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Daten)
    End Get
  End Property

  Public ReadOnly Property Beringung_GUID_Ort As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Ort)
    End Get
  End Property

  Public ReadOnly Property Beringung_GUID_Beobachter As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Beobachter)
    End Get
  End Property

  Public ReadOnly Property Beringung_ID_Art As Integer
    Get
      Return _Beringung.ID_Art
    End Get
  End Property

  Public Default ReadOnly Property BatBaseBeringung(ByVal GUID_Daten As String) As clsBatBaseBeobachtung
    Get
      'Beringung prüfen
      If (clsGlobalFunctions.GUID_Equal(Beringung_GUID_Daten, GUID_Daten) = True) Then Return Beringung_Data

      For iW As Integer = 0 To Wiederfunde_Count - 1
        If (clsGlobalFunctions.GUID_Equal(Wiederfund_GUID_Daten(iW), GUID_Daten) = True) Then Return Wiederfund_Data(iW)
      Next

      Return Nothing
    End Get
  End Property

  Public ReadOnly Property Beringung_Data As clsBatBaseBeobachtung
    Get
      Return _Beringung
    End Get
  End Property


  Public ReadOnly Property Beringung_Point As Point
    Get
      ' The point is built from xWGS84 as X and yWGS84 as Y. GetZentralpunktVector uses it as the
      ' origin of its shift vector.
      Return _App.NetObjects.CreatePoint(_Beringung.xWGS84, _Beringung.yWGS84)
    End Get
  End Property

  Public ReadOnly Property Wiederfund_GUID_Daten(ByVal Index As Integer) As String
    Get
      ' An index outside 0 to Wiederfunde_Count - 1 yields "" instead of an exception. Callers
      ' such as UpdateKorrekturData rely on that only for indices inside the range.
      If (Index < 0 Or Index >= Wiederfunde_Count) Then Return ""
      Return clsGlobalFunctions.FormatGUID_Std(_Wiederfunde(Index).GUID_Daten)
    End Get
  End Property

  Public ReadOnly Property Wiederfund_GUID_Ort(ByVal Index As Integer) As String
    Get
      If (Index < 0 Or Index >= Wiederfunde_Count) Then Return ""
      Return clsGlobalFunctions.FormatGUID_Std(_Wiederfunde(Index).GUID_Ort)
    End Get
  End Property

  Public ReadOnly Property Wiederfund_Data(ByVal Index As Integer) As clsBatBaseBeobachtung
    Get
      ' The index goes straight into the list. The caller must stay within 0 to Wiederfunde_Count
      ' - 1, otherwise List(Of T) throws ArgumentOutOfRangeException.
      Return _Wiederfunde(Index)
    End Get
  End Property

  Public ReadOnly Property Wiederfund_GUID_Beobachter(ByVal Index As Integer) As String
    Get
      If (Index < 0 Or Index >= Wiederfunde_Count) Then Return ""
      Return clsGlobalFunctions.FormatGUID_Std(_Wiederfunde(Index).GUID_Beobachter)
    End Get
  End Property

  Public ReadOnly Property Wiederfund_ID_Art(ByVal Index As Integer) As Integer
    Get
      If (Index < 0 Or Index >= Wiederfunde_Count) Then Return 0
      Return _Wiederfunde(Index).ID_Art
    End Get
  End Property

  Public ReadOnly Property Wiederfund_Point(ByVal Index As Integer) As Coordinate
    Get
      ' An index out of range returns a default Coordinate rather than Nothing.
      If (Index < 0 Or Index >= Wiederfunde_Count) Then Return New Coordinate
      Return New Coordinate(_Wiederfunde(Index).xWGS84, _Wiederfunde(Index).yWGS84)
    End Get
  End Property

  Public ReadOnly Property IsDataValid As Boolean
    Get

      ' The check counts tblDatenZusatz rows still flagged Flag_DataValid = 0 for any tblDaten row
      ' matching this ring number, and any such row makes the result False. A ring number without
      ' rows counts 0 and so gives True.
      Select Case _App.Database.DBMS
        Case eDBMS.eOracle, eDBMS.eMySQL
          ' On Oracle and MySQL both sides go through UPPER, so the LIKE match ignores case. The
          ' other branch relies on the database's own comparison.
          Return Not (_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDatenZusatz", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE UPPER(Ringnummer) LIKE UPPER('" & _Ringnummer.Trim.Replace("'", "''") & "')) AND Flag_DataValid=0", 0, _App.Database.OLEDBTransaction, True) > 0)
        Case Else
          Return Not (_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDatenZusatz", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Ringnummer LIKE '" & _Ringnummer.Trim.Replace("'", "''") & "') AND Flag_DataValid=0", 0, _App.Database.OLEDBTransaction, True) > 0)
      End Select

    End Get
  End Property


  Public ReadOnly Property IsKorrekturDataValid As Boolean
    Get

      ' The same counting pattern is applied to Flag_KorrekturDataValid. UpdateKorrekturData sets
      ' that flag to 1 for the loaded GUIDs, which makes this return True afterwards.
      Select Case _App.Database.DBMS
        Case eDBMS.eOracle, eDBMS.eMySQL

          Return Not (_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDatenZusatz", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE UPPER(Ringnummer) LIKE UPPER('" & _Ringnummer.Trim.Replace("'", "''") & "')) AND Flag_KorrekturDataValid=0", 0, _App.Database.OLEDBTransaction, True) > 0)

        Case Else

          Return Not (_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDatenZusatz", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Ringnummer LIKE '" & _Ringnummer.Trim.Replace("'", "''") & "') AND Flag_KorrekturDataValid=0", 0, _App.Database.OLEDBTransaction, True) > 0)
      End Select

    End Get
  End Property


  ''' <summary>
  ''' The method returns the tblLiteratur rows whose GUIDs are mapped to the loaded ring number. It
  ''' reads the list through Mapping_Literatur_INSQL, which fills the mapping on first use.
  ''' </summary>
  Public Function Mapping_Literatur_Dataset() As DataSet


    Dim sql As New Text.StringBuilder()
    Dim INSQL As String = Mapping_Literatur_INSQL

    sql.Append("SELECT " & _
                "GUID_Literatur AS 'GUID_Literatur'," & _
                "Titel AS 'Titel'," & _
                "Autor AS 'Autor'," & _
                "Jahr AS 'Jahr'," & _
                "Vermerk AS 'Vermerk'," & _
                "Zeitschrift AS 'Zeitschrift'," & _
                "Journal AS 'Journal'," & _
                "BandNr AS 'BandNr'," & _
                "Heft AS 'Heft'," & _
                "Seiten AS 'Seiten' " & _
                "FROM tblLiteratur ")

    ' An empty IN () list is not valid SQL. When no mapping exists, the fixed ID_Literatur=0
    ' condition takes its place.
    If (INSQL.Trim = "") Then
      sql.Append("WHERE ID_Literatur=0")
    Else
      sql.Append("WHERE GUID_Literatur IN (" & INSQL & ")")
    End If

    clsGlobalFunctions.ReplaceAsStatements(sql, _App.Database.OLEDBConnection)
    Return _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

  End Function

  ''' <summary>
  ''' Each GUID is first turned into a combined index: 0 for the Beringung, i + 1 for
  ''' _Wiederfunde(i). The index overload then builds the line. Example: the Beringung GUID and the
  ''' GUID of _Wiederfunde(1) give indices 0 and 2.
  ''' </summary>
  Public Function SingleLinie(ByVal GUID_Daten_Start As String, ByVal GUID_Daten_Ende As String, Optional ByVal ZentralpunktWGS84 As Coordinate = Nothing) As LineString
    Dim indexStart As Integer = -1
    Dim indexEnde As Integer = -1

    Try

      'Index der GUID_Daten finden
      If (HasBeringung) Then
        If (clsGlobalFunctions.GUID_Equal(_Beringung.GUID_Daten, GUID_Daten_Start) = True) Then indexStart = 0
        If (clsGlobalFunctions.GUID_Equal(_Beringung.GUID_Daten, GUID_Daten_Ende) = True) Then indexEnde = 0
      End If

      ' The loop keeps the first match for each GUID and leaves early once both are known. A GUID
      ' that is not found stays -1.
      For i As Integer = 0 To _Wiederfunde.Count - 1
        If (indexStart = -1) Then
          If (clsGlobalFunctions.GUID_Equal(_Wiederfunde(i).GUID_Daten, GUID_Daten_Start) = True) Then indexStart = i + 1
        End If

        If (indexEnde = -1) Then
          If (clsGlobalFunctions.GUID_Equal(_Wiederfunde(i).GUID_Daten, GUID_Daten_Ende) = True) Then indexEnde = i + 1
        End If

        If (indexStart > -1 And indexEnde > -1) Then Exit For
      Next

      ' Equal indices cover both the same GUID passed twice and neither GUID found (-1 = -1). Both
      ' cases give no line.
      If (indexStart = indexEnde) Then Return Nothing

      Return SingleLinie(indexStart, indexEnde, ZentralpunktWGS84)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' This overload draws one two-point line between combined positions. Any exception, including
  ''' one from the factory, turns into Nothing.
  ''' </summary>
  Public Function SingleLinie(ByVal IndexStart As Integer, ByVal IndexEnde As Integer, Optional ByVal ZentralpunktWGS84 As Coordinate = Nothing) As LineString
    Dim coords(1) As Coordinate
    Dim zentralpunktWGS84_Vector As Vector3D
    Dim cxWGS84_Start As Double = 0
    Dim cyWGS84_Start As Double = 0
    Dim cxWGS84_Ende As Double = 0
    Dim cyWGS84_Ende As Double = 0


    Try
      ' IndexStart must satisfy 0 <= IndexStart < Wiederfunde_Count. Start 0 is also rejected when
      ' no Beringung is loaded.
      If (IndexStart < 0 Or IndexStart >= Me.Wiederfunde_Count) Then Return Nothing
      If (IndexStart = 0 And HasBeringung = False) Then Return Nothing
      ' An end equal to the start moves on to the next position. Example: with three Wiederfunde,
      ' (0, 0) becomes (0, 1), the line from the Beringung to _Wiederfunde(0).
      If (IndexEnde = IndexStart) Then IndexEnde = IndexStart + 1
      ' The end must name a Wiederfund, 1 to Wiederfunde_Count, because it is always read from
      ' _Wiederfunde(IndexEnde - 1).
      If (IndexEnde < 1 Or IndexEnde > Me.Wiederfunde_Count) Then Return Nothing

      If (IndexStart = 0) Then
        cxWGS84_Start = _Beringung.xWGS84
        cyWGS84_Start = _Beringung.yWGS84
      Else
        cxWGS84_Start = _Wiederfunde(IndexStart - 1).xWGS84
        cyWGS84_Start = _Wiederfunde(IndexStart - 1).yWGS84
      End If

      cxWGS84_Ende = _Wiederfunde(IndexEnde - 1).xWGS84
      cyWGS84_Ende = _Wiederfunde(IndexEnde - 1).yWGS84
      ' Both endpoints receive the same offset, so the line keeps its shape and is only
      ' translated. Without a central point the offset is zero.
      zentralpunktWGS84_Vector = GetZentralpunktVector(ZentralpunktWGS84)

      coords(0) = New Coordinate(cxWGS84_Start + zentralpunktWGS84_Vector.X, cyWGS84_Start + zentralpunktWGS84_Vector.Y)
      coords(1) = New Coordinate(cxWGS84_Ende + zentralpunktWGS84_Vector.X, cyWGS84_Ende + zentralpunktWGS84_Vector.Y)
      Return _App.NetObjects.Factory.CreateLineString(coords)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' The method returns the vector from the Beringung point to ZentralpunktWGS84. Adding it to
  ''' every coordinate moves the Beringung onto that point. Example: Beringung (8, 53) and central
  ''' point (10, 50) give (2, -3), so a find at (9, 54) is drawn at (11, 51).
  ''' </summary>
  Public Function GetZentralpunktVector(ByVal ZentralpunktWGS84 As Coordinate) As Vector3D
    Dim zentralpunktWGS84_Vector As Vector3D

    Try

      ' No central point, no Beringung, or any exception all give a zero vector. Callers can
      ' always add the result without checking.
      If IsNothing(ZentralpunktWGS84) Then Return New Vector3D(0, 0, 0)
      If (HasBeringung = False) Then Return New Vector3D(0, 0, 0)

      zentralpunktWGS84_Vector = New Vector3D(New Coordinate(Beringung_Point.X, Beringung_Point.Y), ZentralpunktWGS84)
      Return zentralpunktWGS84_Vector

    Catch ex As Exception
      Return New Vector3D(0, 0, 0)
    End Try

  End Function

  ''' <summary>
  ''' The track follows the Beringung first and then the Wiederfunde in list order. It contains
  ''' either all of them or only those whose GUID_Daten is in GUIDs_Daten. Positions with both
  ''' coordinates 0 are skipped. Fewer than two usable points, or any exception, return Nothing.
  ''' </summary>
  Public ReadOnly Property Flugstrecke(Optional ByVal GUIDs_Daten As clsGUIDCollection = Nothing, Optional ByVal ZentralpunktWGS84 As Coordinate = Nothing, Optional ByVal ReturnEmptyLine As Boolean = False) As Geometry
    Get

      Dim index As New List(Of Integer)
      Dim coords(), coords_reduziert() As Coordinate
      Dim coords_counter As Integer = 0
      Dim cx As Double = -999
      Dim cy As Double = -999

      Dim Zentralpunkt_Vector As Vector3D
      Try

        'Die Indices der Beobachtungen, welche in die Flugstrecke einzeichnet werden sollen ermitteln
        If (GUIDs_Daten Is Nothing) Then
          If (HasBeringung) Then index.Add(0)
          For i As Integer = 0 To _Wiederfunde.Count - 1
            index.Add(i + 1)
          Next
        Else

          If (HasBeringung) Then
            If (GUIDs_Daten.Contains(_Beringung.GUID_Daten) = True) Then index.Add(0)
          End If

          For i As Integer = 0 To _Wiederfunde.Count - 1
            If (GUIDs_Daten.Contains(_Wiederfunde(i).GUID_Daten) = True) Then index.Add(i + 1)
          Next
        End If

        ' Nothing is returned when nothing is selected, for example when no GUID in the collection
        ' belongs to this ring number.
        If (index.Count = 0) Then Return Nothing
        Zentralpunkt_Vector = GetZentralpunktVector(ZentralpunktWGS84)

        ' The array is sized for all selected positions. Slots for skipped (0, 0) positions remain
        ' Nothing and are dropped further down.
        ReDim coords(index.Count - 1)
        coords_counter = 0

        For Each i As Integer In index
          If (i = 0) Then
            ' A position counts as missing only when both x and y are 0. A point on one axis, such
            ' as (0, 51), is still drawn.
            If (_Beringung.xWGS84 <> 0 Or _Beringung.yWGS84 <> 0) Then
              coords(coords_counter) = New Coordinate(_Beringung.xWGS84 + Zentralpunkt_Vector.X, _Beringung.yWGS84 + Zentralpunkt_Vector.Y)
              coords_counter += 1
              cx = _Beringung.xWGS84 + Zentralpunkt_Vector.X
              cy = _Beringung.yWGS84 + Zentralpunkt_Vector.Y
            End If
          Else
            If (_Wiederfunde(i - 1).xWGS84 <> 0 Or _Wiederfunde(i - 1).yWGS84 <> 0) Then
              coords(coords_counter) = New Coordinate(_Wiederfunde(i - 1).xWGS84 + Zentralpunkt_Vector.X, _Wiederfunde(i - 1).yWGS84 + Zentralpunkt_Vector.Y)
              coords_counter += 1
              cx = _Wiederfunde(i - 1).xWGS84 + Zentralpunkt_Vector.X
              cy = _Wiederfunde(i - 1).yWGS84 + Zentralpunkt_Vector.Y
            End If
          End If
        Next

        ' A LineString needs at least two points, so a single located observation gives Nothing
        ' rather than a degenerate line.
        If (coords_counter < 2) Then Return Nothing

        ' coords_counter advanced only on filled slots, so the filled entries form a prefix of
        ' coords. This copies that prefix into an array of exactly that length for
        ' CreateLineString.
        ReDim coords_reduziert(coords_counter - 1)
        coords_counter = 0
        For i As Integer = 0 To coords.Length - 1
          If (coords(i) IsNot Nothing) Then
            coords_reduziert(coords_counter) = coords(i)
            coords_counter += 1
          End If
        Next


        Return _App.NetObjects.Factory.CreateLineString(coords_reduziert)

      Catch ex As Exception
        Return Nothing
      End Try

    End Get
  End Property

  ''' <summary>
  ''' The length of the unfiltered, unshifted track is measured with spatial reference 4326 (EPSG
  ''' WGS 84, matching the xWGS84 and yWGS84 values). No track, a point geometry, a failed
  ''' GetAreaAndLength call or an exception all give 0.
  ''' </summary>
  Public ReadOnly Property Flugstrecke_Laenge As Double
    Get

      Dim FL As Geometry = Flugstrecke
      Dim Area As Double
      Dim Length As Double

      Dim GIS As New GIS.clsFunctions

      Try
        If (FL Is Nothing) Then Return 0

        If FL.OgcGeometryType = OgcGeometryType.Point Then
          Return 0
        End If

        If (GIS.GetAreaAndLength(Flugstrecke, 4326, Area, Length) = False) Then Return 0
        Return Length
      Catch ex As Exception
        Return 0
      End Try
    End Get
  End Property

  ''' <summary>
  ''' This overload measures a caller-supplied geometry with the same rules, for example a filtered
  ''' or shifted track from Flugstrecke or a segment from SingleLinie.
  ''' </summary>
  Public ReadOnly Property Flugstrecke_Laenge(ByVal Line As Geometry) As Double
    Get

      Dim FL As Geometry = Line
      Dim Area As Double
      Dim Length As Double

      Dim GIS As New GIS.clsFunctions

      Try
        If (FL Is Nothing) Then Return 0

        If FL.OgcGeometryType = OgcGeometryType.Point Then
          Return 0
        End If

        If (GIS.GetAreaAndLength(FL, 4326, Area, Length) = False) Then Return 0
        Return Length
      Catch ex As Exception
        Return 0
      End Try
    End Get
  End Property


  ''' <summary>
  ''' The filter fields are combined into one AND-joined condition on tblDaten columns, wrapped in
  ''' parentheses, or "" when no filter is set. Every Load_* method and GetFilterCount append it to
  ''' their own conditions.
  ''' </summary>
  Private ReadOnly Property WhereClause As String
    Get

      Dim sql As New Text.StringBuilder

      'FundTyp
      Select Case _Filter_Modus
        ' The Wiederfunde mode keeps rows whose ID_FundTyp differs from 540, and the Beringungen
        ' mode keeps only 540 rows. BeringungenUndWiederfunde matches no Case and adds no
        ' condition.
        Case eBatBaseFilterModus.Wiederfunde
          If (sql.ToString.Trim = "") Then
            sql.Append("(ID_FundTyp <> " & 540 & ") ")
          Else
            sql.Append("AND (ID_FundTyp <>" & 540 & ") ")
          End If

        Case eBatBaseFilterModus.Beringungen
          If (sql.ToString.Trim = "") Then
            sql.Append("(ID_FundTyp=" & 540 & ") ")
          Else
            sql.Append("AND (ID_FundTyp=" & 540 & ") ")
          End If
      End Select

      'GUID_Ort
      If (_Filter_GUID_Ort.Trim <> "") Then
        If (sql.ToString.Trim = "") Then
          sql.Append("(GUID_Ort=" & clsGlobalFunctions.FormatGUID(_Filter_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") ")
        Else
          sql.Append("AND (GUID_Ort=" & clsGlobalFunctions.FormatGUID(_Filter_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") ")
        End If
      End If

      'GUID_Beobachter
      If (_Filter_GUID_Beobachter.Trim <> "") Then
        If (sql.ToString.Trim = "") Then
          sql.Append("(GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_Filter_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ") ")
        Else
          sql.Append("AND (GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_Filter_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ") ")
        End If
      End If

      'ID_Art
      If (_Filter_ID_Art > 0) Then
        If (sql.ToString.Trim = "") Then
          sql.Append("(ID_Art=" & _Filter_ID_Art & ") ")
        Else
          sql.Append("AND (ID_Art=" & _Filter_ID_Art & ") ")
        End If
      End If

      'Ringnummer
      If (_Filter_Ringnummer.Trim <> "") Then
        If (sql.ToString.Trim = "") Then
          ' There are three cases. "123" with wildcards on becomes LIKE '%123%'. "12*" becomes
          ' LIKE '12%' whatever the wildcard flag says, since * is translated to %. "123" with
          ' wildcards off becomes = '123'.
          If (Filter_Ringnummer_Wildcards = True And _Filter_Ringnummer.Replace("*", "%").Contains("%") = False) Then
            sql.Append("(Ringnummer LIKE '%" & _Filter_Ringnummer.Replace("'", "''") & "%') ")
          ElseIf (_Filter_Ringnummer.Replace("*", "%").Contains("%") = True) Then
            sql.Append("(Ringnummer LIKE '" & _Filter_Ringnummer.Replace("*", "%").Replace("'", "''") & "') ")
          Else
            sql.Append("(Ringnummer='" & _Filter_Ringnummer.Replace("'", "''") & "') ")
          End If
        Else

          If (Filter_Ringnummer_Wildcards = True And _Filter_Ringnummer.Replace("*", "%").Contains("%") = False) Then
            sql.Append("AND (Ringnummer LIKE '%" & _Filter_Ringnummer.Replace("'", "''") & "%') ")
          ElseIf (_Filter_Ringnummer.Replace("*", "%").Contains("%") = True) Then
            sql.Append("AND (Ringnummer LIKE '" & _Filter_Ringnummer.Replace("*", "%").Replace("'", "''") & "') ")
          Else
            sql.Append("AND (Ringnummer='" & _Filter_Ringnummer.Replace("'", "''") & "') ")
          End If
        End If
      End If

      ' The outer parentheses keep the whole filter one unit when callers prefix it with " AND ".
      If (sql.ToString <> "") Then Return "(" & sql.ToString.Trim & ")"
      Return ""
    End Get
  End Property

  ''' <summary>
  ''' The method lists the distinct non-empty ring numbers of ID_AddIn 13 rows that satisfy the
  ''' filter. It returns an empty list when there is no connection, no result or an exception.
  ''' </summary>
  Public ReadOnly Property Ringnummern As List(Of String)
    Get

      Dim lst As New List(Of String)
      Dim ds As DataSet
      Dim sql As String

      Try

        If (_App.Database.OLEDBConnection Is Nothing) Then Return lst


        Select Case _App.Database.DBMS
          ' Oracle stores '' as NULL, so a <> '' test there would never be true and would filter
          ' out every row. The Oracle query therefore checks only IS NULL.
          Case eDBMS.eOracle
            sql = "SELECT DISTINCT(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=13"
          Case eDBMS.eSQLServer
            sql = "SELECT DISTINCT(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
          Case Else
            sql = "SELECT DISTINCT(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=13"
        End Select


        If (WhereClause.Trim <> "") Then sql &= " AND " & WhereClause

        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If (ds Is Nothing) Then Return lst
        If (ds.Tables(0).Rows.Count = 0) Then Return lst

        ' Rows whose trimmed value is empty are skipped. The Contains check drops exact duplicates
        ' that the query could still return, using case-sensitive string equality.
        For Each row As DataRow In ds.Tables(0).Rows
          If (clsGlobalFunctions.NZ(row("Ringnummer"), "").ToString.Trim <> "") Then
            If (lst.Contains(clsGlobalFunctions.NZ(row("Ringnummer"), "")) = False) Then
              lst.Add(clsGlobalFunctions.NZ(row("Ringnummer"), ""))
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
  ''' The cached count is set by the second constructor, SetFilter and SetFilter_Ringnummer. Only
  ''' ForceCount = True queries the database again and updates the cache.
  ''' </summary>
  Public ReadOnly Property CountInFilter(Optional ForceCount As Boolean = False) As Integer
    Get
      If (ForceCount = True) Then _Filter_Count = GetFilterCount()
      Return _Filter_Count
    End Get
  End Property

  ''' <summary>
  ''' This always queries the database and leaves _Filter_Count unchanged.
  ''' </summary>
  Public ReadOnly Property CountFilterProperies As Integer
    Get
      Return GetFilterCount()
    End Get
  End Property

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' _Beringung must exist before Clear runs, because Clear writes to its fields. This constructor
  ''' neither loads a ring number nor counts the filter, so CountInFilter returns 0 until a filter
  ''' is set or a recount is forced.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    _App = Application
    _Beringung = New clsBatBaseBeobachtung(_App)
    _BatBaseFunctions = Nothing
    Clear()
  End Sub

  ''' <summary>
  ''' The filter count is taken with the default filter before the given ring number is loaded.
  ''' Load_Ringnummer normalises the number and may resolve it through the history table.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication, ByVal Ringnummer As String)
    _App = Application
    _Beringung = New clsBatBaseBeobachtung(_App)
    _BatBaseFunctions = Nothing
    _Filter_Count = GetFilterCount()

    Load_Ringnummer(Ringnummer)
  End Sub

  ''' <summary>
  ''' Observations are not removed from the database. Each one is reloaded as clsBeobachtung and
  ''' stored with Flag_Trash set. The Beringung is always trashed, and the Wiederfunde only when
  ''' DeleteWiederfunde is True. The loaded lists are not refreshed afterwards.
  ''' </summary>
  Public Function Delete(ByVal DeleteWiederfunde As Boolean) As Boolean
    Dim Beobachtung As clsBeobachtung = Nothing
    Dim RetVal As Boolean = True

    Try
      If (_Ringnummer.Trim = "") Then Return False

      'Beringung
      If (Beringung_GUID_Daten.Trim <> "") Then
        Beobachtung = New clsBeobachtung(_App, Beringung_GUID_Daten)
        Beobachtung.Flag_Trash = True
        ' VB's And evaluates both operands, so Store runs for every observation even after an
        ' earlier failure. A single failed Store makes the result False.
        RetVal = RetVal And Beobachtung.Store(True)
      End If

      'Wiederfunde
      If (DeleteWiederfunde = True) Then
        For i As Integer = 0 To _Wiederfunde.Count - 1
          If (Wiederfund_GUID_Daten(i).Trim <> "") Then
            Beobachtung = New clsBeobachtung(_App, Wiederfund_GUID_Daten(i))
            Beobachtung.Flag_Trash = True
            RetVal = RetVal And Beobachtung.Store(True)

          End If
        Next
      End If

      Return RetVal

    Catch ex As Exception
      Return False
    End Try

  End Function

#Region "Literatur Mapping"

  Public ReadOnly Property Mapping_Literatur_Items As Integer
    Get
      ' The mapping is read on first access and stays cached until Clear sets it back to Nothing.
      If (_Mapping_Literatur Is Nothing) Then FillMappingLiteratur()
      Return _Mapping_Literatur.Count
    End Get
  End Property

  ''' <summary>
  ''' The result is a comma-separated list of connection-formatted GUID literals, ready to go inside
  ''' IN (...). It is "" when the ring number has no mapped literature.
  ''' </summary>
  Public ReadOnly Property Mapping_Literatur_INSQL As String
    Get

      Dim sql As Text.StringBuilder
      If (_Mapping_Literatur Is Nothing) Then FillMappingLiteratur()
      If (_Mapping_Literatur Is Nothing) Then Return ""

      sql = New Text.StringBuilder

      For Each str As String In _Mapping_Literatur
        If (sql.ToString = "") Then
          sql.Append(clsGlobalFunctions.FormatGUID(str, _App.Database.OLEDBConnection, ",", True))
        Else
          sql.Append("," & clsGlobalFunctions.FormatGUID(str, _App.Database.OLEDBConnection, ",", True))
        End If
      Next

      Return sql.ToString

    End Get
  End Property

  ''' <summary>
  ''' The method fills _Mapping_Literatur with normalised GUIDs of tblLiteraturMapping rows whose
  ''' GUID_Daten belongs to an ID_AddIn 13 row carrying exactly this ring number. It always leaves
  ''' an empty list on an empty ring number or an exception, returning False in those cases.
  ''' </summary>
  Private Function FillMappingLiteratur() As Boolean
    Dim ds As DataSet

    Try
      _Mapping_Literatur = New List(Of String)
      If (_Ringnummer.Trim = "") Then Return False
      ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Ringnummer='" & _Ringnummer.Replace("'", "''") & "' AND ID_AddIn=13)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

      If (ds IsNot Nothing) Then
        If (ds.Tables(0).Rows.Count > 0) Then
          For Each row As DataRow In ds.Tables(0).Rows
            If (clsGlobalFunctions.NZ(row("GUID_Literatur"), "").ToString.Trim <> "") Then
              _Mapping_Literatur.Add(clsGlobalFunctions.FormatGUID_Std(row("GUID_Literatur").ToString))
            End If
          Next
        End If
      End If
      Return True

    Catch ex As Exception
      If (_Mapping_Literatur IsNot Nothing) Then _Mapping_Literatur.Clear()
      Return False
    End Try
  End Function
#End Region


  ''' <summary>
  ''' Both cursor dates are reset, so the new mode starts from its default date. The method then
  ''' jumps to the first ring number under the new order.
  ''' </summary>
  Public Function SetSortModus(ByVal SortModus As eBatBaseSortModus) As Boolean
    _Sort_Modus = SortModus
    _Sort_Current_Date_Create = Nothing
    _Sort_Current_Datum = Nothing

    Return Load_First()
  End Function

  ''' <summary>
  ''' The method counts tblDaten rows of ID_AddIn 13 whose ring number appears among rows matching
  ''' the filter. Rows are counted, not ring numbers: a filter hitting one observation of a ring
  ''' with three rows adds 3. It returns 0 without a connection or on an error.
  ''' </summary>
  Private Function GetFilterCount() As Integer
    Dim sql As New Text.StringBuilder
    Dim Where As String

    Try
      If (_App.Database.OLEDBConnection Is Nothing) Then Return 0

      Where = WhereClause

      sql.Append("NOT Ringnummer IS NULL AND ID_AddIn=" & 13 & " ")
      If (Where.Trim <> "") Then
        sql.Append("AND Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE " & Where & ")")
      End If

      Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", sql.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

    Catch ex As Exception
      Return 0
    End Try

  End Function

  ''' <summary>
  ''' The ring number filter is reset to empty with wildcards on, then the count is refreshed and
  ''' the first matching ring number is loaded. The return value is Load_First's result.
  ''' </summary>
  Public Function SetFilter(ByVal FilterModus As eBatBaseFilterModus, Optional ByVal ID_Art As Integer = 0, Optional ByVal GUID_Ort As String = "", Optional ByVal GUID_Beobachter As String = "") As Boolean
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
  ''' Every other filter is cleared, so the ring number filter works alone, for both counting and
  ''' navigation.
  ''' </summary>
  Public Function SetFilter_Ringnummer(ByVal Ringnummer As String, Optional ByVal UseWildcards As Boolean = True) As Boolean

    Try
      _Filter_Modus = eBatBaseFilterModus.BeringungenUndWiederfunde
      _Filter_GUID_Beobachter = ""
      _Filter_GUID_Ort = ""
      _Filter_ID_Art = 0
      _Filter_Ringnummer = Ringnummer
      _Filter_Ringnummer_Wildcards = UseWildcards
      _Filter_Count = GetFilterCount()

      Return Load_First()

    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' The method loads the first ring number under the current sort mode and filter. Beringungsdatum
  ''' takes the earliest ID_FundTyp 540 row, Erfassungsdatum the earliest Date_Create of any row,
  ''' and the default mode the smallest ring number. Ties on a date are broken by Ringnummer, the
  ''' same order Load_Next walks.
  ''' </summary>
  Public Function Load_First() As Boolean

    Dim ds As DataSet
    Dim sql As String
    Dim Ringnummer As String
    Dim Where As String = ""


    Try
      If (_App.Database.OLEDBConnection Is Nothing) Then Return False

      Where = WhereClause

      Select Case _Sort_Modus

        Case eBatBaseSortModus.Beringungsdatum


          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              ' The 1900 default only guarantees a non-null cursor. The query itself does not use
              ' it, and the value is overwritten from the row found.
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              ' The filter is applied in a subquery over ring numbers. A ring number qualifies
              ' when any of its rows matches, while the outer query still reads its 540 row.
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              ' Oracle's ROWNUM is assigned before ORDER BY, so the query sorts inside a subquery
              ' and limits outside it. MySQL uses LIMIT, SQL Server TOP (1), and other databases
              ' TOP 1.
              sql = "SELECT * FROM (" & sql & " ORDER BY Datum,Ringnummer) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum,Ringnummer LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum,Ringnummer"

            Case Else
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum,Ringnummer"

          End Select
          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
          ' A Nothing dataset throws here, and the Catch turns that into False.
          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          ' The cursor date is taken from the row found, so Load_Next continues from it. A NULL
          ' Datum becomes "", CDate then throws, and the method returns False.
          _Sort_Current_Datum = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Datum"), ""))
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

        ' The Erfassungsdatum queries have no ID_FundTyp restriction, so the cursor follows the
        ' Date_Create of any row of a ring number.
        Case eBatBaseSortModus.Erfassungsdatum

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create,Ringnummer) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create,Ringnummer LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create,Ringnummer"
            Case Else
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create,Ringnummer"

          End Select

          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          _Sort_Current_Date_Create = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Date_Create"), ""))

          If (Ringnummer.Trim = "") Then Return False
          Return Load_Ringnummer(Ringnummer)

        Case Else

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              ' In the ring number mode the filter is added directly to the MIN query. The result
              ' is the smallest ring number among the matching rows themselves.
              sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
            Case eDBMS.eSQLServer
              sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
            Case Else
              sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
          End Select

          If (Where.Trim <> "") Then sql &= " AND " & Where
          Ringnummer = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

      End Select

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' This mirrors Load_First with descending order (DESC on the date and on Ringnummer, MAX in the
  ''' ring number mode). It also sets the cursor to the last entry found.
  ''' </summary>
  Public Function Load_Last() As Boolean
    Dim ds As DataSet
    Dim sql As String
    Dim Ringnummer As String
    Dim Where As String = ""

    Try
      If (_App.Database.OLEDBConnection Is Nothing) Then Return False
      Where = WhereClause

      Select Case _Sort_Modus

        Case eBatBaseSortModus.Beringungsdatum

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql = "SELECT * FROM (" & sql & " ORDER BY Datum DESC,Ringnummer DESC) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum DESC,Ringnummer DESC LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum DESC,Ringnummer DESC"

            Case Else
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum DESC,Ringnummer DESC"
          End Select

          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          _Sort_Current_Datum = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Datum"), ""))

          If (Ringnummer.Trim = "") Then Return False
          Return Load_Ringnummer(Ringnummer)


        Case eBatBaseSortModus.Erfassungsdatum

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle

              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create DESC,Ringnummer DESC) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create DESC,Ringnummer DESC LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create DESC,Ringnummer DESC"

            Case Else
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten"
              sql &= " WHERE Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create DESC,Ringnummer DESC"
          End Select

          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          _Sort_Current_Date_Create = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Date_Create"), ""))
          If (Ringnummer.Trim = "") Then Return False
          Return Load_Ringnummer(Ringnummer)

        Case Else

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
            Case eDBMS.eSQLServer
              sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
            Case Else
              sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
          End Select

          Ringnummer = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

      End Select

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The method uses keyset paging: a row comes next when it has the current date and a greater
  ''' ring number, or a later date. The first such row in (date, Ringnummer) order wins. Example:
  ''' cursor (2010-05-01, "A100") accepts "A200" on 2010-05-01 or anything dated later. The current
  ''' _Ringnummer and cursor date must belong to the same row.
  ''' </summary>
  Public Function Load_Next() As Boolean
    Dim ds As DataSet
    Dim sql As String
    Dim Ringnummer As String = ""
    Dim Where As String = ""

    Try
      If (_App.Database.OLEDBConnection Is Nothing) Then Return False
      Where = WhereClause

      Select Case _Sort_Modus

        Case eBatBaseSortModus.Beringungsdatum
          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              ' When no load has set the cursor yet, 1900-01-01 lets every later-dated row
              ' qualify, so Next behaves much like First.
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)

              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Datum>" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql = "SELECT * FROM (" & sql & " ORDER BY Datum,Ringnummer) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)

              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Datum>" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum,Ringnummer LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)

              sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Datum>" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum,Ringnummer"

            Case Else
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)

              sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Datum>" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum,Ringnummer"

          End Select

          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          _Sort_Current_Datum = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Datum"), ""))
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

        ' This is the same keyset over Date_Create, again without an ID_FundTyp condition.
        Case eBatBaseSortModus.Erfassungsdatum

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create>" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create,Ringnummer) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create>" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create,Ringnummer LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create>" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create,Ringnummer"

            Case Else
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer>'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create>" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create,Ringnummer"

          End Select

          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          _Sort_Current_Date_Create = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Date_Create"), ""))
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

        Case Else

          Select Case _App.Database.DBMS

            Case eDBMS.eOracle
              ' The ring number mode takes the smallest number above the current one. The
              ' comparison is the database's string order, so "B10" comes before "B9".
              sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer > '" & _Ringnummer.Replace("'", "''") & "' AND NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
            Case eDBMS.eSQLServer
              sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer > '" & _Ringnummer.Replace("'", "''") & "' AND NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
            Case Else
              sql = "SELECT MIN(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer > '" & _Ringnummer.Replace("'", "''") & "' AND NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
          End Select

          Ringnummer = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
          ' A NULL MIN, meaning no further ring number, becomes "" and ends navigation with False.
          ' The loaded state stays unchanged.
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

      End Select


    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' This mirrors Load_Next: &lt; replaces &gt;, the order is descending, and MAX replaces MIN.
  ''' From the first entry it returns False and keeps the current ring number.
  ''' </summary>
  Public Function Load_Prev() As Boolean
    Dim ds As DataSet
    Dim sql As String
    Dim Ringnummer As String
    Dim Where As String = ""

    Try
      If (_App.Database.OLEDBConnection Is Nothing) Then Return False
      Where = WhereClause

      Select Case _Sort_Modus

        Case eBatBaseSortModus.Beringungsdatum
          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Datum<" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql = "SELECT * FROM (" & sql & " ORDER BY Datum DESC,Ringnummer DESC) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Datum<" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum DESC,Ringnummer DESC LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT TOP (1) Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Datum<" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum DESC,Ringnummer DESC"

            Case Else
              If (_Sort_Current_Datum Is Nothing) Then _Sort_Current_Datum = New DateTime(1900, 1, 1)
              sql = "SELECT TOP 1 Ringnummer,Datum FROM tblDaten WHERE ((Datum=" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Datum<" & clsGlobalFunctions.FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ") AND ID_FundTyp=" & 540
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Datum DESC,Ringnummer DESC"

          End Select

          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          _Sort_Current_Datum = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Datum"), ""))

          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

        Case eBatBaseSortModus.Erfassungsdatum

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create<" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql = "SELECT * FROM (" & sql & " ORDER BY Date_Create DESC,Ringnummer DESC) WHERE ROWNUM < 2"

            Case eDBMS.eMySQL
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT Ringnummer AS Ringnummer,Date_Create AS Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create<" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create DESC,Ringnummer DESC LIMIT 1"

            Case eDBMS.eSQLServer
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP (1) Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create<" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create DESC,Ringnummer DESC"

            Case Else
              If (_Sort_Current_Date_Create Is Nothing) Then _Sort_Current_Date_Create = New DateTime(1900, 1, 1)
              sql = "SELECT TOP 1 Ringnummer,Date_Create FROM tblDaten WHERE ((Date_Create=" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & " AND Ringnummer<'" & _Ringnummer.Replace("'", "''") & "') OR Date_Create<" & clsGlobalFunctions.FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, True) & ")"
              sql &= " AND Ringnummer IN ("
              sql &= "SELECT Ringnummer FROM tblDaten WHERE NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If Not (Where.Trim = "") Then sql &= " AND " & Where
              sql &= ")"
              sql &= " ORDER BY Date_Create DESC,Ringnummer DESC"

          End Select

          ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
          If (ds.Tables(0).Rows.Count = 0) Then Return False
          Ringnummer = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").ToString
          _Sort_Current_Date_Create = CDate(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Date_Create"), ""))
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

        Case Else

          Select Case _App.Database.DBMS
            Case eDBMS.eOracle
              ' The ring number mode takes the largest number below the current one, in the
              ' database's string order.
              sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer < '" & _Ringnummer.Replace("'", "''") & "' AND NOT Ringnummer IS NULL AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
            Case eDBMS.eSQLServer
              sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer < '" & _Ringnummer.Replace("'", "''") & "' AND NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
            Case Else
              sql = "SELECT MAX(Ringnummer) AS Ringnummer FROM tblDaten WHERE Ringnummer < '" & _Ringnummer.Replace("'", "''") & "' AND NOT Ringnummer IS NULL AND Ringnummer <> '' AND ID_AddIn=" & 13
              If (Where.Trim <> "") Then sql &= " AND " & Where
          End Select

          Ringnummer = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
          If (Ringnummer.Trim = "") Then Return False

          Return Load_Ringnummer(Ringnummer)

      End Select


    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The method first clears the state, then normalises the number by removing dots and spaces.
  ''' Example: "AB 12.345" becomes "AB12345". It returns True even when no row carries the number,
  ''' which leaves an empty Beringung and Wiederfunde list under that number.
  ''' </summary>
  Public Function Load_Ringnummer(ByVal NewRingnummer As String) As Boolean
    Dim GUID_Daten As String

    Try
      Clear()

      'Ringnummer bereinigen
      NewRingnummer = NewRingnummer.Replace(".", "").Replace(" ", "").Trim

      ' A number found in tblRingnummerHistory is an earlier number of some observation. The
      ' current number is then read from the tblDaten row linked to that history entry, so loading
      ' an old ring number shows the renamed data.
      GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblRingnummerHistory", "Ringnummer='" & NewRingnummer.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString)
      If (GUID_Daten.Trim = "") Then
        _Ringnummer = NewRingnummer.Trim
      Else
        ' When the linked tblDaten row no longer exists, the lookup gives "" and ReadFromDatabase
        ' treats the state as having no ring number.
        _Ringnummer = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringnummer", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString.Trim
      End If

      ReadFromDatabase()
      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The method loads the ring number of one observation. The number read from tblDaten is used as
  ''' stored, with no dot or space removal and no history lookup. An observation without a ring
  ''' number clears _Ringnummer and returns False.
  ''' </summary>
  Public Function Load_GUID_Daten(ByVal GUID_Daten As String) As Boolean
    Dim Ringnummer As String

    Try
      Clear()
      Ringnummer = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringnummer", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
      If (Ringnummer.Trim = "") Then
        _Ringnummer = ""
        Return False
      End If
      _Ringnummer = Ringnummer.Trim
      ReadFromDatabase()
      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Renaming requires a loaded Beringung and fails when the new number already exists
  ''' (ExistRingnummer). With InsertToRingnummerHistory the old number is first linked to the
  ''' Beringung's GUID, so Load_Ringnummer can still resolve it. Zentrale is recomputed, and state
  ''' and additional data are reloaded.
  ''' </summary>
  Public Function ChangeRingnummer(ByVal NewRingnummer As String, Optional ByVal InsertToRingnummerHistory As Boolean = True) As Boolean
    Dim sql As String
    Dim strDateNow As String
    Dim Zentrale As String

    Try

      'Ringnummer bereinigen
      NewRingnummer = NewRingnummer.Replace(".", "").Replace(" ", "").Trim
      'Gibt es bereits eine Beringungsbeobachtung?  
      If (_Beringung.GUID_Daten.Trim = "") Then
        ' Without a Beringung nothing is written to the database. The object simply adopts the new
        ' number, and the method reports False.
        _Ringnummer = NewRingnummer
        Return False
      End If
      If (clsGlobalFunctions.GUID_Equal(_Beringung.GUID_Daten, Guid.Empty.ToString) = True) Then Return False

      'Gibt es bereits einen Datenbestand mit dieser Ringnummer, wenn ja abbrechen
      If (BatBaseFunctions.ExistRingnummer(NewRingnummer) = True) Then Return False

      If (InsertToRingnummerHistory = True) Then

        'History aufzeichnen
        sql = "INSERT INTO tblRingnummerHistory (GUID_RingHistory,GUID_Daten,Ringnummer,Flag_Status) VALUES ("
        ' The history row stores the old _Ringnummer with Flag_Status 0 and a fresh
        ' GUID_RingHistory, keyed to the Beringung's GUID_Daten.
        sql &= clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ","
        sql &= clsGlobalFunctions.FormatGUID(_Beringung.GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ","
        sql &= "'" & _Ringnummer.Replace("'", "''") & "',0)"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      End If

      'Zentrale neu ermitteln
      Zentrale = BatBaseFunctions.GetZentrale(NewRingnummer)

      'Neue Ringnummer eintragen
      strDateNow = clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)
      ' Matches by ring number, not by the loaded GUIDs, so every BatBase row (ID_AddIn 13)
      ' carrying the old number is renamed. _Ringnummer must still hold the old number here and
      ' is replaced only afterwards.
      sql = "UPDATE tblDaten SET Ringnummer='" & NewRingnummer.Replace("'", "''") & "',Zentrale='" & Zentrale.Replace("'", "''") & "',Date_Changed=" & strDateNow & " WHERE Ringnummer='" & _Ringnummer.Replace("'", "''") & "' AND ID_AddIn=13"
      _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      ' The field switches to the new number only after the UPDATE. ReadFromDatabase then reads
      ' the renamed rows, and UpdateZusatzData refreshes the dependent data for the new number.
      _Ringnummer = NewRingnummer

      ReadFromDatabase()
      UpdateZusatzData()

      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Only a GUID among the loaded Wiederfunde is accepted; the Beringung is not. The single row is
  ''' renamed without an existence check or history entry, so it may join an existing ring number.
  ''' After the reload it drops out of _Wiederfunde, unless the new number equals the current one.
  ''' </summary>
  Public Function ChangeRingnummer_Wiederfund(ByVal GUID_Daten As String, ByVal NewRingnummer As String) As Boolean
    Dim sql As String
    Dim strDateNow As String
    Dim Zentrale As String
    Dim OldRingnummer As String
    Dim FoundWiederfund As Boolean = False

    Try

      'Ringnummer bereinigen
      NewRingnummer = NewRingnummer.Replace(".", "").Replace(" ", "").Trim
      For iW As Integer = 0 To Wiederfunde_Count - 1
        If (clsGlobalFunctions.GUID_Equal(Wiederfund_GUID_Daten(iW), GUID_Daten) = True) Then
          FoundWiederfund = True
          Exit For
        End If

      Next

      If (FoundWiederfund = False) Then Return False

      ' The old number is read from the database rather than from _Ringnummer, so the additional
      ' data of the ring number the row actually carried gets refreshed.
      OldRingnummer = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringnummer", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True)), "").ToString

      'Zentrale neu ermitteln
      Zentrale = BatBaseFunctions.GetZentrale(NewRingnummer)

      'Neue Ringnummer eintragen
      strDateNow = clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)
      sql = "UPDATE tblDaten SET Ringnummer='" & NewRingnummer.Replace("'", "''") & "',Zentrale='" & Zentrale.Replace("'", "''") & "',Date_Changed=" & strDateNow & " WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True)
      _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      ' The reload runs before the two UpdateZusatzData calls. Both the old and the new ring
      ' number lose or gain an observation, so both need their additional data rebuilt.
      ReadFromDatabase()
      BatBaseFunctions.UpdateZusatzData("Ringnummer='" & OldRingnummer.Replace("'", "''") & "'", False, True, Nothing)
      BatBaseFunctions.UpdateZusatzData("Ringnummer='" & NewRingnummer.Replace("'", "''") & "'", False, True, Nothing)

      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function


  ''' <summary>
  ''' ReadFromDatabase calls Clear, which discards _Dataset. The Dataset property therefore builds a
  ''' fresh instance for the reloaded ring number before ResetDataset is called on it.
  ''' </summary>
  Public Sub ResetData()
    ReadFromDatabase()
    Dataset.ResetDataset()
  End Sub

  ''' <summary>
  ''' The method rebuilds all per-ring state from tblDaten. A stale Flag_DataValid triggers
  ''' UpdateZusatzData first. Then the earliest 540 row by Datum becomes the Beringung, every other
  ''' row with the same number and ID_AddIn goes into _Wiederfunde, and correction data is refreshed
  ''' when flagged. Finally history numbers and the error count are read for all collected GUIDs.
  ''' </summary>
  Private Sub ReadFromDatabase()
    Dim Beobachtung As clsBatBaseBeobachtung
    Dim ds As DataSet
    Dim GUID_Daten As String
    Dim GUIDS As New System.Text.StringBuilder

    Clear()

    ' With no ring number the lists stay empty after Clear, and a fresh empty Beringung replaces
    ' the blanked one.
    If (_Ringnummer.Trim = "") Then
      _Beringung = New clsBatBaseBeobachtung(_App)
      Return
    End If

    '1. Alle zur Ringnummer gehörenden Beobachtungen finden
    '2. Beobachtungen nach Beringung der Wiederfunde sortieren
    '3. Objekte mit Daten füllen

    If (IsDataValid = False) Then UpdateZusatzData()

    'BeringungsGUID finden
    GUID_Daten = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "Ringnummer='" & _Ringnummer.Replace("'", "''") & _
                                            "' AND ID_FundTyp=" & 540 &
                                            " AND ID_AddIn=" & 13 & " ORDER BY Datum", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

    'Beringung mit Daten füllen
    If (GUID_Daten.Trim <> "") Then
      ' The GUID list collects each loaded GUID as a connection-formatted literal. It later feeds
      ' the IN clauses for the history and error-count queries.
      _Beringung = New clsBatBaseBeobachtung(_App, GUID_Daten, _Ringnummer)
      If (GUIDS.Length > 0) Then GUIDS.Append(",")
      GUIDS.Append(clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))
    Else
      ' The Beringung keeps an empty GUID, so HasBeringung is False, but it still carries the ring
      ' number.
      _Beringung = New clsBatBaseBeobachtung(_App, "", _Ringnummer)
    End If


    'Alle Wiederfunde chronologisch finden und mit Daten füllen
    If (GUID_Daten.Trim <> "") Then
      ' The Beringung row is excluded by its GUID. Any further 540 rows of the same number
      ' therefore land among the Wiederfunde, ordered by Datum.
      ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE Ringnummer='" & _Ringnummer.Replace("'", "''") & "' AND GUID_Daten <> " & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True) &
                                             " AND ID_AddIn=" & 13 & " ORDER BY Datum", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    Else
      ' Without a Beringung, every row of the ring number becomes a Wiederfund.
      ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE Ringnummer='" & _Ringnummer.Replace("'", "''") &
                                             "' AND ID_AddIn=" & 13 & " ORDER BY Datum", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End If

    ' The dataset is used without a Nothing check, so a failed query throws out of this Sub to the
    ' caller's Catch.
    For Each row As DataRow In ds.Tables(0).Rows
      GUID_Daten = clsGlobalFunctions.NZ(row("GUID_Daten"), "").ToString
      If (GUID_Daten.Trim <> "") Then
        Beobachtung = New clsBatBaseBeobachtung(_App, GUID_Daten, _Ringnummer)
        _Wiederfunde.Add(Beobachtung)
        If (GUIDS.Length > 0) Then GUIDS.Append(",")
        GUIDS.Append(clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))
      End If
    Next

    'Korrekturinformationen
    If (IsKorrekturDataValid = False) Then UpdateKorrekturData(True)


    ' The correction check just above must run after both lists are filled, because
    ' UpdateKorrekturData reads them through this object. When no GUID was collected, the history
    ' list stays empty and _CountErrors stays 0.
    If (GUIDS.ToString.Trim <> "") Then

      'Alte Ringnummern (Stati) ermitteln
      ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT Ringnummer AS Ringnummer FROM tblRingnummerHistory WHERE GUID_Daten IN (" & GUIDS.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
      ' One GUID can have several history rows, and each non-empty number is added, so the list
      ' may contain repeats.
      For Each row As DataRow In ds.Tables(0).Rows
        If (clsGlobalFunctions.NZ(row("Ringnummer"), "") <> "") Then
          _AlteRingnummern.Add(clsGlobalFunctions.NZ(row("Ringnummer"), ""))
        End If
      Next

      'Anzahl Fehler ermitteln
      _CountErrors = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblKorrekturInformationen", "GUID_Daten IN (" & GUIDS.ToString & ") AND ID_KorrekturTyp BETWEEN 101 AND 199", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
    End If

  End Sub

  ''' <summary>
  ''' The refresh covers every row with exactly this ring number, followed by
  ''' DataMaintenance_Zentrale for it. Mutators call this after ReadFromDatabase, and
  ''' ReadFromDatabase calls it itself when the validity flag is stale.
  ''' </summary>
  Public Sub UpdateZusatzData()
    BatBaseFunctions.UpdateZusatzData("Ringnummer='" & _Ringnummer.Replace("'", "''") & "'", False, True, Nothing)
    BatBaseFunctions.DataMaintenance_Zentrale(_Ringnummer)
  End Sub

  ''' <summary>
  ''' Correction entries with ID_KorrekturTyp 101 to 199 are regenerated for all loaded
  ''' observations, and nothing happens when the flag says they are current and Force is False. The
  ''' checker reads this object, so the lists must already be loaded. It runs before the old rows
  ''' are deleted, then new rows are inserted and the flag is set.
  ''' </summary>
  Public Function UpdateKorrekturData(ByVal Force As Boolean) As Boolean

    Dim sqlGUID_Daten As New System.Text.StringBuilder
    Dim sqlValues As New Text.StringBuilder
    Dim sql As String
    Dim iW As Integer

    'Daten OK?
    If (IsKorrekturDataValid = True And Force = False) Then Return True

    'Alle GUIDs prüfen
    If (HasBeringung) Then sqlGUID_Daten.Append(clsGlobalFunctions.FormatGUID(Beringung_GUID_Daten, _App.Database.OLEDBConnection, ",", True))

    ' Wiederfund_GUID_Daten is only called with valid indices here, so each entry is a real GUID.
    If (Wiederfunde_Count > 0) Then
      For iW = 0 To Wiederfunde_Count - 1
        If (sqlGUID_Daten.Length > 0) Then sqlGUID_Daten.Append(",")
        sqlGUID_Daten.Append(clsGlobalFunctions.FormatGUID(Wiederfund_GUID_Daten(iW), _App.Database.OLEDBConnection, ",", True))
      Next
    End If

    'Korrekturinformationen neu ermitteln und speichern
    CheckBeobachtung.Reset()
    ' The checker receives Me and inspects the observations loaded in this instance, not rows it
    ' queries itself.
    CheckBeobachtung.CheckBatBaseBeobachtungen(Me)

    'Alte Korrekturinformationen löschen
    If (sqlGUID_Daten.Length > 0) Then _App.Database.Execute("DELETE FROM tblKorrekturInformationen WHERE GUID_Daten IN (" & sqlGUID_Daten.ToString & ") AND ID_KorrekturTyp BETWEEN 101 AND 199")

    'Neue Korrekturinformationen eintragen
    sqlValues.Clear()
    ' Entries with an empty GUID are skipped. All others are collected into a single multi-row
    ' VALUES insert, each with a new GUID_KorrekturInformationen.
    For Each item In CheckBeobachtung.KorrekturData
      If (clsGlobalFunctions.GUID_Empty(item.GUID_Daten) = True) Then
      Else
        If (sqlValues.Length > 0) Then sqlValues.Append(",")
        sqlValues.Append("(" & clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(item.GUID_Daten, _App.Database.OLEDBConnection, ",", True) & "," & item.ID_KorrekturTyp & "," & clsGlobalFunctions.FormatValue(item.Bemerkung, True) & ")")
      End If
    Next
    If (sqlValues.Length > 0) Then
      sql = "INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen,GUID_Daten,ID_KorrekturTyp,Bemerkung) VALUES " & sqlValues.ToString
      _App.Database.Execute(sql)
    End If

    ' The checker is reset after use, so its collected KorrekturData does not leak into the next
    ' run.
    CheckBeobachtung.Reset()

    'Datumsstand eintragen
    If (sqlGUID_Daten.ToString.Trim <> "") Then
      ' The flag is set for every loaded GUID, including those that received no correction entry,
      ' so IsKorrekturDataValid becomes True.
      _App.Database.Execute("UPDATE tblDatenZusatz SET Flag_KorrekturDataValid=1 WHERE GUID_Daten IN (" & sqlGUID_Daten.ToString & ")")
    End If

    sqlGUID_Daten.Clear()

    Return True
  End Function

#End Region

#Region "Set/Add Beringung/Wiederfund"
  ''' <summary>
  ''' The Beringung's fields are blanked in place, so code holding the object from Beringung_Data
  ''' sees the blank values. _Ringnummer, the sort cursor and the filter are left unchanged. The
  ''' cached dataset and literature mapping are dropped so they are rebuilt for the next ring
  ''' number.
  ''' </summary>
  Private Sub Clear()
    _Beringung.GUID_Daten = ""
    _Beringung.Datum = Nothing
    _Beringung.GUID_Beobachter = ""
    _Beringung.GUID_Ort = ""
    _Beringung.ID_Art = 0
    _Beringung.Bemerkung = ""
    _Beringung.ID_Qualitaet = 0
    _Beringung.ID_Alter = 0
    _Beringung.ID_Habitat = 0
    _Beringung.ID_Quartiertyp = 0
    _Beringung.ID_Reproduktion = 0
    _Beringung.ID_Verhalten = 0
    _Beringung.ID_Verwendung = 0
    _Beringung.LenUnterarm = Nothing
    _Beringung.Masse = Nothing
    _Wiederfunde.Clear()
    _AlteRingnummern.Clear()
    _Dataset = Nothing
    _Mapping_Literatur = Nothing
    _CountErrors = 0
  End Sub

  ''' <summary>
  ''' The current Beringung, if any, is stored with ID_FundTyp 542. The chosen observation becomes
  ''' 540 and takes this ring number. History rows move to the new Beringung's GUID so that old
  ''' numbers still resolve. It requires a loaded ring number.
  ''' </summary>
  Public Function SetBeringung(ByVal GUID_Daten As String) As Boolean
    Dim Beobachtung As clsBeobachtung
    Dim OldGUID_Daten As String = ""


    Try
      If (_Ringnummer.Trim = "") Then Return False
      If (_Beringung.GUID_Daten.Trim <> "") Then
        OldGUID_Daten = _Beringung.GUID_Daten
        Beobachtung = New clsBeobachtung(_App, clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Daten.Trim))
        With Beobachtung
          .ID_FundTyp = 542
          .Store(True)
        End With
      End If

      Beobachtung = New clsBeobachtung(_App, clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
      With Beobachtung
        .ID_FundTyp = 540
        .Ringnummer = _Ringnummer
        .Store(True)
      End With

      ' History entries hang on the Beringung's GUID, as ChangeRingnummer writes them. Without
      ' moving them they would point to the demoted observation.
      If (OldGUID_Daten.Trim <> "") Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblRingnummerHistory SET GUID_Daten=" & clsGlobalFunctions.FormatGUID(Beobachtung.GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(OldGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      ReadFromDatabase()
      UpdateZusatzData()

      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' This only works when a ring number is loaded, no Beringung exists yet, and CheckData finds no
  ''' observation with the same date, place and observer. The new observation is stored with
  ''' ID_FundTyp 540, and state and additional data are reloaded.
  ''' </summary>
  Public Function AddBeringung(ByVal Datum As DateTime, ByVal GUID_Ort As String, ByVal GUID_Beringer As String, ByVal ID_Art As Integer, Optional ByVal ID_Alter As Integer = 0) As Boolean
    Dim Beobachtung As clsBeobachtung

    Try

      If (_Ringnummer.Trim = "") Then Return False
      If (_Beringung.GUID_Daten.Trim <> "") Then Return False
      If (CheckData(Datum, clsGlobalFunctions.FormatGUID_Std(GUID_Ort), clsGlobalFunctions.FormatGUID_Std(GUID_Beringer)) = False) Then Return False

      Beobachtung = New clsBeobachtung(_App)
      With Beobachtung
        .ID_Art = ID_Art
        .Datum = Datum
        .Set_GUID_Ort(GUID_Ort, False)
        .GUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(GUID_Beringer)
        .ID_FundTyp = 540
        .Ringnummer = _Ringnummer
        .ID_Alter = ID_Alter
        .Store(True)
      End With

      ReadFromDatabase()
      UpdateZusatzData()

      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function


  ''' <summary>
  ''' An existing observation is attached as a Wiederfund, with ID_FundTyp 542 and the loaded ring
  ''' number. The return value is its position in the reloaded, Datum-ordered _Wiederfunde, or -1 on
  ''' an empty ring number, when it is not found, or on an error.
  ''' </summary>
  Public Function SetWiederfund(ByVal GUID_Daten As String) As Integer
    Dim Beobachtung As clsBeobachtung
    Dim iW As Integer

    Try

      If (_Ringnummer.Trim = "") Then Return -1

      Beobachtung = New clsBeobachtung(_App, clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
      With Beobachtung
        .ID_FundTyp = 542
        .Ringnummer = _Ringnummer
        .Store(True)
      End With

      ReadFromDatabase()
      UpdateZusatzData()

      For iW = 0 To _Wiederfunde.Count - 1
        If (clsGlobalFunctions.GUID_Equal(_Wiederfunde(iW).GUID_Daten, GUID_Daten) = True) Then Return iW
      Next

      Return -1

    Catch ex As Exception
      Return -1
    End Try
  End Function

  ''' <summary>
  ''' A new Wiederfund takes the Beringung's species when that is known, otherwise the ID_Art
  ''' argument. The return value is its index after the reload. Example: a find dated before all
  ''' existing Wiederfunde returns 0.
  ''' </summary>
  Public Function AddWiederfund(ByVal Datum As DateTime, ByVal GUID_Ort As String, ByVal GUID_Beringer As String, Optional ByVal ID_Art As Integer = 0) As Integer
    Dim Beobachtung As clsBeobachtung
    Dim GUID_Daten As String = ""
    Dim iW As Integer

    Try

      If (_Ringnummer.Trim = "") Then Return -1
      ' The duplicate check runs against the loaded observations, so the ring number must be
      ' loaded and current.
      If (CheckData(Datum, clsGlobalFunctions.FormatGUID_Std(GUID_Ort), clsGlobalFunctions.FormatGUID_Std(GUID_Beringer)) = False) Then Return -1

      Beobachtung = New clsBeobachtung(_App)
      With Beobachtung
        If (_Beringung.ID_Art > 0) Then
          .ID_Art = _Beringung.ID_Art
        Else
          .ID_Art = ID_Art
        End If
        .Datum = Datum
        .Set_GUID_Ort(GUID_Ort, False)
        .GUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(GUID_Beringer)
        .ID_FundTyp = 542
        .Ringnummer = _Ringnummer
        .Store(True)
        ' The GUID is read back after Store and normalised, so the search below can locate the new
        ' observation in the reloaded list.
        GUID_Daten = clsGlobalFunctions.FormatGUID_Std(.GUID_Daten)
      End With

      ReadFromDatabase()
      UpdateZusatzData()

      For iW = 0 To _Wiederfunde.Count - 1
        If (clsGlobalFunctions.GUID_Equal(_Wiederfunde(iW).GUID_Daten, GUID_Daten) = True) Then Return iW
      Next

      Return -1

    Catch ex As Exception
      Return -1
    End Try
  End Function


  ''' <summary>
  ''' The method returns False when any loaded observation has the same Datum, place and observer.
  ''' Example: an existing find on 2015-03-01 at place X by observer Y rejects that exact triple,
  ''' while a different observer passes. An exception also gives False.
  ''' </summary>
  Public Function CheckData(ByVal Datum As DateTime, ByVal GUID_Ort As String, ByVal GUID_Beringer As String) As Boolean
    Dim t As Nullable(Of Boolean)
    Dim b As Nullable(Of Boolean)

    Try
      'Nicht identische Beringungsbeobachtungen abfragen
      If (_Beringung.GUID_Daten.Trim <> "") Then
        ' The comparison is held in Nullable(Of Boolean). If it yields Nothing, b is not True and
        ' the observation does not count as a duplicate.
        t = _Beringung.Datum = Datum
        b = t And clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Ort) = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
        b = b And clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Beobachter) = clsGlobalFunctions.FormatGUID_Std(GUID_Beringer)
        If (b = True) Then Return False
      End If

      'Nicht identische WiederfundBeobachtungen abfragen
      If (HasWiederfunde = True) Then
        For iW As Integer = 0 To _Wiederfunde.Count - 1
          t = _Wiederfunde(iW).Datum = Datum
          b = t And clsGlobalFunctions.FormatGUID_Std(_Wiederfunde(iW).GUID_Ort) = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
          b = b And clsGlobalFunctions.FormatGUID_Std(_Wiederfunde(iW).GUID_Beobachter) = clsGlobalFunctions.FormatGUID_Std(GUID_Beringer)
          If (b = True) Then Return False
        Next
      End If

      'Alles OK
      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function


#End Region

End Class
