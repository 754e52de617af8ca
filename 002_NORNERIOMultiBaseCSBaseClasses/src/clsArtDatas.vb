' Caches species records from the tblArten and tblArtenDetails tables in four dictionaries keyed
' by ID_Art: base data, biometric ranges, and two per-Bundesland maps for Herausgabe and
' Verwendung. The public indexers load lazily. A miss runs a query through
' _App.NetObjects.Access.GetDataSet, fills the matching dictionary and then reads it again. If the
' lookup still misses, a new empty object is returned and not stored. Setting Application or
' calling ClearData empties every cache, so later reads go back to the database.
Imports System.Text

Public Class clsArtDatas

  'Member
  Private _App As clsApplication
  ''' <summary>
  ''' Base species records. AddArtData is public, so callers can prefill this cache for many species
  ''' with one broad WHERE clause; otherwise the default indexer fills it one species at a time.
  ''' </summary>
  Private _Data As New Dictionary(Of Integer, clsArtData)
  ''' <summary>
  ''' Biometric ranges, filled only per species on demand. Unlike the two maps below, this cache has
  ''' no bulk preload.
  ''' </summary>
  Private _DataBiometric As New Dictionary(Of Integer, clsArtDataBiometric)
  ''' <summary>
  ''' Herausgabe entries: one object per ID_Art holding a setting per Bundesland. The first read
  ''' preloads every species at once.
  ''' </summary>
  Private _DataHerausgabe As New Dictionary(Of Integer, clsArtDataHerausgabe)
  ''' <summary>
  ''' Verwendung entries, built the same way as _DataHerausgabe but from details rows with a
  ''' different ID_Referenz.
  ''' </summary>
  Private _DataVerwendung As New Dictionary(Of Integer, clsArtDataVerwendung)

#Region "Properties"
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      ' Replacing the application drops every cached entry, because those entries were read
      ' through the previous application's database. The constructor sets _App without this
      ' clearing.
      _App = value

      _Data.Clear()
      _DataBiometric.Clear()
      _DataHerausgabe.Clear()
      _DataVerwendung.Clear()
    End Set
  End Property
  ''' <summary>
  ''' These private helpers only test their cache. They never trigger a load, so the public getters
  ''' call them both before and after loading.
  ''' </summary>
  Private ReadOnly Property ContainsVerwendung(ByVal ID_Art As Integer) As Boolean
    Get
      Return _DataVerwendung.ContainsKey(ID_Art)
    End Get
  End Property
  Private ReadOnly Property ContainsHerausgabe(ByVal ID_Art As Integer) As Boolean
    Get
      Return _DataHerausgabe.ContainsKey(ID_Art)
    End Get
  End Property
  Private ReadOnly Property ContainsBiometric(ByVal ID_Art As Integer) As Boolean
    Get
      Return _DataBiometric.ContainsKey(ID_Art)
    End Get
  End Property
  ''' <summary>
  ''' Tests only the base cache and loads nothing, unlike the default indexer. Callers can use it to
  ''' tell a real record from the empty fallback object.
  ''' </summary>
  Public ReadOnly Property Contains(ByVal ID_Art As Integer) As Boolean
    Get
      Return _Data.ContainsKey(ID_Art)
    End Get
  End Property
  ''' <summary>
  ''' The returned object is the cached instance whenever the species was found, so changes made to
  ''' it stay visible until the cache is cleared.
  ''' </summary>
  Public ReadOnly Property ArtDataVerwendung(ByVal ID_Art As Integer) As clsArtDataVerwendung
    Get
      ' The first call on an empty cache bulk-loads every species through the ID 0 path. A species
      ' absent from that load is then queried on its own. If that query also yields nothing, every
      ' later call for that species repeats the single query and returns a fresh empty object.
      If _DataVerwendung.Count = 0 Then AddArtDataVerwendung(0)

      If Not ContainsVerwendung(ID_Art) Then AddArtDataVerwendung(ID_Art)

      ' Checked again because AddArtDataVerwendung returns silently when there is no connection,
      ' when the DataSet is null, or when no row qualifies.
      If ContainsVerwendung(ID_Art) Then
        Return _DataVerwendung.Item(ID_Art)
      Else
        Return New clsArtDataVerwendung
      End If
    End Get
  End Property
  Public ReadOnly Property ArtDataHerausgabe(ByVal ID_Art As Integer) As clsArtDataHerausgabe
    Get
      ' Same two-step load as ArtDataVerwendung: a full preload into an empty cache, then a
      ' per-species query for any ID still missing.
      If _DataHerausgabe.Count = 0 Then AddArtDataHerausgabe(0)

      If Not ContainsHerausgabe(ID_Art) Then AddArtDataHerausgabe(ID_Art)

      If ContainsHerausgabe(ID_Art) Then
        Return _DataHerausgabe.Item(ID_Art)
      Else
        Return New clsArtDataHerausgabe
      End If
    End Get
  End Property
  Public ReadOnly Property ArtDataBiometric(ByVal ID_Art As Integer) As clsArtDataBiometric
    Get
      ' Only the requested species is loaded, using a WHERE clause built from its ID with the
      ' tblArten prefix. There is no bulk preload here, unlike Herausgabe and Verwendung.
      If Not ContainsBiometric(ID_Art) Then AddArtDataBiometric("tblArten.ID_Art=" & ID_Art)

      If ContainsBiometric(ID_Art) Then
        Return _DataBiometric.Item(ID_Art)
      Else
        Return New clsArtDataBiometric
      End If
    End Get
  End Property
  ''' <summary>
  ''' Default indexer, so an instance can be read as instance(ID_Art). A miss loads that one species
  ''' through AddArtData. A species that cannot be found yields an empty clsArtData that is not
  ''' stored, so the next call queries again.
  ''' </summary>
  Default Public ReadOnly Property ArtData(ByVal ID_Art As Integer) As clsArtData
    Get
      If Not Contains(ID_Art) Then AddArtData("tblArten.ID_Art=" & ID_Art)

      If Contains(ID_Art) Then
        Return _Data.Item(ID_Art)
      Else
        Return New clsArtData
      End If
    End Get
  End Property
#End Region

#Region "Constructor"
  ''' <summary>
  ''' Stores the application without clearing the caches, which are still empty at this point.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    _App = Application
  End Sub
#End Region

  ''' <summary>
  ''' Performs the same reset as the Application setter, but keeps the current application.
  ''' </summary>
  Public Sub ClearData()
    _Data.Clear()
    _DataBiometric.Clear()
    _DataHerausgabe.Clear()
    _DataVerwendung.Clear()
  End Sub

  ''' <summary>
  ''' With ID_Art = 0, loads the ID_Referenz 86 rows of every species at once, each keyed by its own
  ''' ID_Art. With a real ID, loads the rows of that species and of its ID_Parent, and files all of
  ''' them under the requested ID. Rows with Flag_Deleted not 0 are left out either way.
  ''' </summary>
  Private Sub AddArtDataHerausgabe(ByVal ID_Art As Integer)
    If _App.Database.OLEDBConnection Is Nothing Then Return

    ' The bulk load runs only into an empty cache, so the full table is read at most once until
    ' the cache is cleared.
    If ID_Art = 0 AndAlso _DataHerausgabe.Count > 0 Then Exit Sub

    Dim dsTemp As DataSet
    If ID_Art = 0 Then
      dsTemp = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Art AS ID_Art, ID_Bundesland AS ID_Bundesland, Wert_Long AS Wert_Long FROM tblArtenDetails WHERE ID_Referenz=86 AND Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    Else
      ' The per-species query returns no ID_Art column, so the loop below takes the key from the
      ' parameter instead of the row.
      dsTemp = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Bundesland AS ID_Bundesland, Wert_Long AS Wert_Long FROM tblArtenDetails WHERE ID_Referenz=86 AND Flag_Deleted=0 AND (ID_Art=" & ID_Art & " OR ID_Art IN (SELECT ID_Parent FROM tblArten WHERE ID_Art=" & ID_Art & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End If

    ' A null DataSet ends the load quietly. The calling getter then falls back to a new empty
    ' object.
    If dsTemp Is Nothing Then Return

    Dim objArtData As clsArtDataHerausgabe
    Dim lngID_Art As Integer
    For Each objRowTemp As DataRow In dsTemp.Tables(0).Rows
      If ID_Art = 0 Then
        lngID_Art = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Art"), 0)
      Else
        lngID_Art = ID_Art
      End If

      ' Rows whose ID_Art reads as 0 through NZ are skipped, as are rows without an ID_Bundesland.
      If lngID_Art = 0 Then Continue For

      If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0) = 0 Then Continue For

      ' An existing entry is taken out and added back below, so one object collects the settings
      ' of all rows for its species. For example, two rows for ID_Art 5 with different
      ' ID_Bundesland values end up as two settings on the same object.
      If _DataHerausgabe.ContainsKey(lngID_Art) Then
        objArtData = _DataHerausgabe.Item(lngID_Art)

        _DataHerausgabe.Remove(lngID_Art)
      Else
        objArtData = New clsArtDataHerausgabe
        objArtData.ID_Art = lngID_Art
      End If

      ' Wert_Long chooses the precision stored for the row's Bundesland: 378 Kilometerfeld, 379
      ' Minutenfeld, 380 Halbminutenfeld, 382 Sekundenfeld. Any other value sets nothing, but the
      ' object is still added. A species whose rows all fall outside these cases is therefore
      ' cached with no settings.
      Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Wert_Long"), 0)
        Case 378
          objArtData.Set_ID_Herausgabegenauigkeit(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eHerausgabegenauigkeit.Kilometerfeld)
        Case 379
          objArtData.Set_ID_Herausgabegenauigkeit(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eHerausgabegenauigkeit.Minutenfeld)
        Case 380
          objArtData.Set_ID_Herausgabegenauigkeit(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eHerausgabegenauigkeit.Halbminutenfeld)
        Case 382
          objArtData.Set_ID_Herausgabegenauigkeit(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eHerausgabegenauigkeit.Sekundenfeld)
      End Select

      _DataHerausgabe.Add(lngID_Art, objArtData)
    Next
  End Sub
  ''' <summary>
  ''' Uses the same loading scheme as AddArtDataHerausgabe, reading details rows with ID_Referenz 96
  ''' into _DataVerwendung.
  ''' </summary>
  Private Sub AddArtDataVerwendung(ByVal ID_Art As Integer)
    If _App.Database.OLEDBConnection Is Nothing Then Return

    ' As with Herausgabe, the full load runs only into an empty cache.
    If ID_Art = 0 AndAlso _DataVerwendung.Count > 0 Then Exit Sub

    Dim dsTemp As DataSet
    If ID_Art = 0 Then
      dsTemp = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Art AS ID_Art, ID_Bundesland AS ID_Bundesland, Wert_Long AS Wert_Long FROM tblArtenDetails WHERE ID_Referenz=96 AND Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    Else
      ' With a concrete ID, the species' own rows and its parent's rows are merged under the
      ' requested ID. A child with no rows of its own can still receive the parent's settings,
      ' applied in the order the rows are returned.
      dsTemp = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Bundesland AS ID_Bundesland, Wert_Long AS Wert_Long FROM tblArtenDetails WHERE ID_Referenz=96 AND Flag_Deleted=0 AND (ID_Art=" & ID_Art & " OR ID_Art IN (SELECT ID_Parent FROM tblArten WHERE ID_Art=" & ID_Art & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End If

    If dsTemp Is Nothing Then Return

    Dim objArtData As clsArtDataVerwendung
    Dim lngID_Art As Integer
    For Each objRowTemp As DataRow In dsTemp.Tables(0).Rows
      If ID_Art = 0 Then
        lngID_Art = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Art"), 0)
      Else
        lngID_Art = ID_Art
      End If

      ' The same skips as in the Herausgabe loader: no ID, or no Bundesland.
      If lngID_Art = 0 Then Continue For

      If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0) = 0 Then Continue For

      ' Remove-then-add keeps a single object per species that accumulates one setting per row.
      If _DataVerwendung.ContainsKey(lngID_Art) Then
        objArtData = _DataVerwendung.Item(lngID_Art)

        _DataVerwendung.Remove(lngID_Art)
      Else
        objArtData = New clsArtDataVerwendung
        objArtData.ID_Art = lngID_Art
      End If

      ' These codes run in the opposite order to the Herausgabe ones: 387 Sekundenfeld, 388
      ' Halbminutenfeld, 389 Minutenfeld, 390 Kilometerfeld. Other values add no setting, but the
      ' object is still stored.
      Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Wert_Long"), 0)
        Case 387
          objArtData.Set_ID_Verwendung(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eVerwendungsgenauigkeit.Sekundenfeld)
        Case 388
          objArtData.Set_ID_Verwendung(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eVerwendungsgenauigkeit.Halbminutenfeld)
        Case 389
          objArtData.Set_ID_Verwendung(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eVerwendungsgenauigkeit.Minutenfeld)
        Case 390
          objArtData.Set_ID_Verwendung(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Bundesland"), 0), NORNERIO.Standard.BaseClasses.Enums.eVerwendungsgenauigkeit.Kilometerfeld)
      End Select

      _DataVerwendung.Add(lngID_Art, objArtData)
    Next
  End Sub
  ''' <summary>
  ''' Builds one query that joins tblArtenDetails once per measurement, each join selecting its rows
  ''' by its own ID_Referenz, and turns each result row into a clsArtDataBiometric. Returns False
  ''' only when there is no connection, the WHERE clause is blank, or the query gives no DataSet. A
  ''' True result does not mean any row was found.
  ''' </summary>
  Private Function AddArtDataBiometric(ByVal WhereClause As String) As Boolean
    Dim strSQL As New StringBuilder
    Dim dsTemp As DataSet
    Dim objArtData As clsArtDataBiometric
    Dim lngID_Art As Integer

    If _App.Database.OLEDBConnection Is Nothing Then Return False

    ' Without this check, a blank clause would leave the statement ending in a bare WHERE.
    If WhereClause.Trim = "" Then Return False

    strSQL.Append("SELECT tblArten.ID_Art,Masse_Min.Wert_String AS Masse_Min,Masse_Max.Wert_String AS Masse_Max,Masse_Min.Wert_Long AS Masse_Min_Long,Masse_Max.Wert_Long AS Masse_Max_Long,Fluegellaenge_Min.Wert_String AS Fluegellaenge_Min,Fluegellaenge_Min.Wert_Long AS Fluegellaenge_Min_Long,")
    strSQL.Append("Fluegellaenge_Max.Wert_String AS Fluegellaenge_Max,Fluegellaenge_Max.Wert_Long AS Fluegellaenge_Max_Long,Teilfederlaenge_Min.Wert_String AS Teilfederlaenge_Min,Teilfederlaenge_Min.Wert_Long AS Teilfederlaenge_Min_Long,Teilfederlaenge_Max.Wert_String AS Teilfederlaenge_Max,Teilfederlaenge_Max.Wert_Long AS Teilfederlaenge_Max_Long,")
    strSQL.Append("Unterarmlaenge_Min.Wert_String AS Unterarmlaenge_Min,Unterarmlaenge_Max.Wert_String AS Unterarmlaenge_Max,Laenge5Finger_Min.Wert_String AS Laenge5Finger_Min,Laenge5Finger_Max.Wert_String AS Laenge5Finger_Max,Masse_BatBase_Min.Wert_String AS Masse_BatBase_Min,Masse_BatBase_Max.Wert_String AS Masse_BatBase_Max,BelegNotwendig.Wert_Bit AS BelegNotwendig ")
    strSQL.Append("FROM tblArten ")
    ' Left outer joins keep a species in the result even when a measurement row is absent. Its
    ' columns then come back null, and the matching property is left unset further down.
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Masse_Min ON tblArten.ID_Art = Masse_Min.ID_Art AND Masse_Min.ID_Referenz = 74 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Masse_Max ON tblArten.ID_Art = Masse_Max.ID_Art AND Masse_Max.ID_Referenz = 75 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Fluegellaenge_Min ON tblArten.ID_Art = Fluegellaenge_Min.ID_Art AND Fluegellaenge_Min.ID_Referenz = 76 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Fluegellaenge_Max ON tblArten.ID_Art = Fluegellaenge_Max.ID_Art AND Fluegellaenge_Max.ID_Referenz = 77 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Teilfederlaenge_Min ON tblArten.ID_Art = Teilfederlaenge_Min.ID_Art AND Teilfederlaenge_Min.ID_Referenz = 78 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Teilfederlaenge_Max ON tblArten.ID_Art = Teilfederlaenge_Max.ID_Art AND Teilfederlaenge_Max.ID_Referenz = 79 ")

    ' For these pairs the Max row uses the lower referenz number (89 for Max, 90 for Min; 87 and
    ' 88 likewise), unlike the pairs above.
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Unterarmlaenge_Min ON tblArten.ID_Art = Unterarmlaenge_Min.ID_Art AND Unterarmlaenge_Min.ID_Referenz = 90 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Unterarmlaenge_Max ON tblArten.ID_Art = Unterarmlaenge_Max.ID_Art AND Unterarmlaenge_Max.ID_Referenz = 89 ")

    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Laenge5Finger_Min ON tblArten.ID_Art = Laenge5Finger_Min.ID_Art AND Laenge5Finger_Min.ID_Referenz = 88 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Laenge5Finger_Max ON tblArten.ID_Art = Laenge5Finger_Max.ID_Art AND Laenge5Finger_Max.ID_Referenz = 87 ")

    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Masse_BatBase_Min ON tblArten.ID_Art = Masse_BatBase_Min.ID_Art AND Masse_BatBase_Min.ID_Referenz = 91 ")
    strSQL.Append("LEFT OUTER JOIN tblArtenDetails Masse_BatBase_Max ON tblArten.ID_Art = Masse_BatBase_Max.ID_Art AND Masse_BatBase_Max.ID_Referenz = 92 ")

    strSQL.Append("LEFT OUTER JOIN tblArtenDetails BelegNotwendig ON tblArten.ID_Art = BelegNotwendig.ID_Art AND BelegNotwendig.ID_Referenz = 80 ")
    ' WhereClause is appended as given. It has to qualify its columns, as ArtDataBiometric does
    ' with tblArten.ID_Art, because ID_Art exists in every joined alias.
    strSQL.Append("WHERE " & WhereClause)

    dsTemp = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    If dsTemp Is Nothing Then Return False

    For Each objRowTemp As DataRow In dsTemp.Tables(0).Rows
      ' ID_Art comes from tblArten, so it is present even when every details join is empty.
      lngID_Art = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Art"), 0)

      If lngID_Art = 0 Then Continue For

      ' If the joins yield several rows for one species, only the first is kept. A species that is
      ' already cached is never overwritten.
      If ContainsBiometric(lngID_Art) Then Continue For

      objArtData = New clsArtDataBiometric
      With objArtData
        .ID_Art = lngID_Art

        ' Dots are turned into commas before both the number test and the conversion, so '12.5'
        ' and '12,5' take the same path. Text that fails IsNumber, including a null read as an
        ' empty string, leaves the property untouched.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_Min"), "")).Replace(".", ",")) Then
          .Masse_Min = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_Min"), "")).Replace(".", ","))
          ' The flag is set when the integer Wert_Long of the same details row is larger than the
          ' parsed string value. For example, Wert_String '12,5' gives 12.5 and Wert_Long 125
          ' exceeds it, while Wert_Long 12 with Wert_String '12' does not. Min and Max share one
          ' flag, so either can set it, and nothing here resets it.
          If CInt(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_Min_Long"), 0)).Replace(".", ",")) > .Masse_Min Then .Masse_Zehntel = True
        End If
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_Max"), "")).Replace(".", ",")) Then
          .Masse_Max = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_Max"), "")).Replace(".", ","))
          If CInt(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_Max_Long"), 0)).Replace(".", ",")) > .Masse_Max Then .Masse_Zehntel = True
        End If

        ' Fluegellaenge and Teilfederlaenge follow the same pattern as Masse, each pair with its
        ' own shared flag.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Fluegellaenge_Min"), "")).Replace(".", ",")) Then
          .Fluegellaenge_Min = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Fluegellaenge_Min"), "")).Replace(".", ","))
          If CInt(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Fluegellaenge_Min_Long"), 0)).Replace(".", ",")) > .Fluegellaenge_Min Then .Fluegellaenge_Zehntel = True
        End If
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Fluegellaenge_Max"), "")).Replace(".", ",")) Then
          .Fluegellaenge_Max = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Fluegellaenge_Max"), "")).Replace(".", ","))
          If CInt(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Fluegellaenge_Max_Long"), 0)).Replace(".", ",")) > .Fluegellaenge_Max Then .Fluegellaenge_Zehntel = True
        End If

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Teilfederlaenge_Min"), "")).Replace(".", ",")) Then
          .Teilfederlaenge_Min = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Teilfederlaenge_Min"), "")).Replace(".", ","))
          If CInt(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Teilfederlaenge_Min_Long"), 0)).Replace(".", ",")) > .Teilfederlaenge_Min Then .Teilfederlaenge_Zehntel = True
        End If
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Teilfederlaenge_Max"), "")).Replace(".", ",")) Then
          .Teilfederlaenge_Max = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Teilfederlaenge_Max"), "")).Replace(".", ","))
          If CInt(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Teilfederlaenge_Max_Long"), 0)).Replace(".", ",")) > .Teilfederlaenge_Max Then .Teilfederlaenge_Zehntel = True
        End If

        ' These four pairs have no Wert_Long column in the query, so they only get their value and
        ' carry no flag. Each one is read only if the result table contains its column.
        If objRowTemp.Table.Columns.Contains("Unterarmlaenge_Min") Then
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Unterarmlaenge_Min"), "")).Replace(".", ",")) Then .Unterarmlaenge_Min = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Unterarmlaenge_Min"), "")).Replace(".", ","))
        End If
        If objRowTemp.Table.Columns.Contains("Unterarmlaenge_Max") Then
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Unterarmlaenge_Max"), "")).Replace(".", ",")) Then .Unterarmlaenge_Max = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Unterarmlaenge_Max"), "")).Replace(".", ","))
        End If

        If objRowTemp.Table.Columns.Contains("Laenge5Finger_Min") Then
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Laenge5Finger_Min"), "")).Replace(".", ",")) Then .Laenge5Finger_Min = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Laenge5Finger_Min"), "")).Replace(".", ","))
        End If
        If objRowTemp.Table.Columns.Contains("Laenge5Finger_Max") Then
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Laenge5Finger_Max"), "")).Replace(".", ",")) Then .Laenge5Finger_Max = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Laenge5Finger_Max"), "")).Replace(".", ","))
        End If

        If objRowTemp.Table.Columns.Contains("Masse_BatBase_Min") Then
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_BatBase_Min"), "")).Replace(".", ",")) Then .Masse_BatBase_Min = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_BatBase_Min"), "")).Replace(".", ","))
        End If
        If objRowTemp.Table.Columns.Contains("Masse_BatBase_Max") Then
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_BatBase_Max"), "")).Replace(".", ",")) Then .Masse_BatBase_Max = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Masse_BatBase_Max"), "")).Replace(".", ","))
        End If

        ' Read from the Wert_Bit column of the ID_Referenz 80 join. A missing details row falls
        ' back to 0 through NZ.
        .BelegNotwendig = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("BelegNotwendig"), 0)
      End With

      _DataBiometric.Add(lngID_Art, objArtData)
    Next

    Return True
  End Function
  ''' <summary>
  ''' Loads every tblArten row matching WhereClause into _Data and skips IDs that are already
  ''' cached. When SqlConnection is given, it and SqlTransaction replace the application's OLE DB
  ''' connection and transaction for this query. Otherwise the OLE DB pair is used.
  ''' </summary>
  Public Function AddArtData(ByVal WhereClause As String, Optional ByVal SqlConnection As Object = Nothing, Optional ByVal SqlTransaction As Object = Nothing) As Boolean
    Dim strSQL As New StringBuilder
    Dim dsTemp As DataSet
    Dim objArtData As clsArtData
    Dim lngID_Art As Integer
    Dim lstBundeslaender As New List(Of Integer)

    ' Fails only when neither a caller connection nor the application's OLE DB connection is
    ' available.
    If _App.Database.OLEDBConnection Is Nothing And SqlConnection Is Nothing Then Return False

    If WhereClause.Trim = "" Then Return False

    strSQL.Append("SELECT Art_User AS Art_User,Art_Deutsch AS Art_Deutsch,Art_Wissenschaftlich AS Art_Wissenschaftlich,Art_Subgenus AS Art_Subgenus, FFH AS FFH, BNatSchG AS BNatSchG,")
    strSQL.Append("Autor AS Autor,ID_Art AS ID_Art,ID_Kategorie AS ID_Kategorie,ID_Gruppe AS ID_Gruppe,Art_BirdBase AS Art_BirdBase,")
    strSQL.Append("Art_English AS Art_English,Art_French AS Art_French,Art_German AS Art_German,Art_Spanish AS Art_Spanish,")
    strSQL.Append("SystemCode AS SystemCode,ID_ArtenTyp AS ID_ArtenTyp,ID_TaxaStatus AS ID_TaxaStatus,")

    ' Selects the 17 columns BL20001 to BL20017. The loop further down reads the same range, so
    ' both bounds must change together.
    For intIndex As Integer = 20001 To 20017
      strSQL.Append("BL" & intIndex & " AS BL" & intIndex & ",")
    Next

    strSQL.Append("ID_Parent AS ID_Parent,ID_Secundum AS ID_Secundum, Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase, BfN_Code AS BfN_Code ")
    strSQL.Append("FROM tblArten WHERE " & WhereClause)

    If Not SqlConnection Is Nothing Then
      dsTemp = _App.NetObjects.Access.GetDataSet(SqlConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, SqlTransaction, True, 0)
    Else
      dsTemp = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End If

    ' As in the other loaders, a null DataSet ends the load, here with False.
    If dsTemp Is Nothing Then Return False

    For Each objRowTemp As DataRow In dsTemp.Tables(0).Rows
      lngID_Art = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Art"), 0)

      If lngID_Art = 0 Then Continue For

      ' Entries that are already cached keep their values; this query does not refresh them.
      If Contains(lngID_Art) Then Continue For

      ' The list is cleared for each row and then filled with every index whose BL column holds a
      ' non-zero or True value. For example, a row with only BL20003 and BL20010 set gives {20003,
      ' 20010}.
      lstBundeslaender.Clear()
      For intIndex As Integer = 20001 To 20017
        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("BL" & intIndex), 0) Then
          lstBundeslaender.Add(intIndex)
        End If
      Next

      objArtData = New clsArtData
      With objArtData
        .ID_Art = lngID_Art
        .Art_Deutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_Deutsch"), "")
        .Art_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_Wissenschaftlich"), "")
        .Art_Subgenus = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_Subgenus"), "")
        .Art_User = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_User"), "")
        .Art_English = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_English"), "")
        .Art_French = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_French"), "")
        .Art_German = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_German"), "")
        .Art_Spanish = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_Spanish"), "")
        .Art_BirdBase = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_BirdBase"), "")
        .Art_Kuerzel_BirdBase = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Art_Kuerzel_BirdBase"), "")
        .Autor = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("Autor"), "")
        .FFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("FFH"), "")
        .BfN_Code = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("BfN_Code"), "")
        .BNatSchG = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("BNatSchG"), "")
        .ID_Kategorie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Kategorie"), 0)
        .ID_Gruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Gruppe"), 0)
        .ID_ArtenTyp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_ArtenTyp"), 0)
        .ID_TaxaStatus = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_TaxaStatus"), 0)
        .ID_Secundum = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Secundum"), 0)
        .ID_Parent = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("ID_Parent"), 0)
        .SystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRowTemp("SystemCode"), "")
        ' Read after Art_Wissenschaftlich and Autor have been assigned above.
        .Erfassungsname = .Art_Wissenschaftlich_Autor
        .Bundeslaender = lstBundeslaender

      End With
      _Data.Add(lngID_Art, objArtData)
    Next

    ' The DataSet is disposed only after all values have been copied into the cached objects.
    dsTemp.Dispose()
    dsTemp = Nothing

    Return True
  End Function
  ''' <summary>
  ''' Caches a species from values the caller already has, without running a query. An ID of 0 is
  ''' refused with False. An ID that is already cached returns True and keeps the stored object
  ''' unchanged. The OLE DB connection must be set even though it is not used here, and
  ''' Bundeslaender is not assigned by this overload.
  ''' </summary>
  Public Function AddArtData(ByVal ID_Art As Integer, ByVal Art_Deutsch As String, ByVal Art_Wissenschaftlich As String, ByVal Art_Subgenus As String, ByVal Autor As String, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal ID_ArtenTyp As Integer, ByVal ID_Parent As Integer, ByVal SystemCode As String, ByVal ID_Secundum As Integer, ByVal Art_User As String, ByVal Art_German As String, ByVal Art_English As String, ByVal Art_French As String, ByVal Art_Spanish As String, ByVal Art_BirdBase As String, ByVal Art_Kuerzel_BirdBase As String, ByVal ID_TaxaStatus As clsEnums.eTaxaStatus, ByVal FFH As String, ByVal BNatSchG As String, ByVal BfN_Code As String) As Boolean
    Dim objArtData As clsArtData
    If _App.Database.OLEDBConnection Is Nothing Then Return False

    If ID_Art = 0 Then Return False

    If Contains(ID_Art) Then Return True

    objArtData = New clsArtData
    With objArtData
      .ID_Art = ID_Art
      .Art_Deutsch = Art_Deutsch
      .Art_Wissenschaftlich = Art_Wissenschaftlich
      .Art_Subgenus = Art_Subgenus
      .Autor = Autor
      .ID_Kategorie = ID_Kategorie
      .ID_Gruppe = ID_Gruppe
      ' Set after Art_Wissenschaftlich and Autor, in the same order as in the query-based
      ' overload.
      .Erfassungsname = .Art_Wissenschaftlich_Autor
      .ID_Parent = ID_Parent
      .ID_ArtenTyp = ID_ArtenTyp
      .ID_Secundum = ID_Secundum
      .Art_User = Art_User
      .Art_English = Art_English
      .Art_German = Art_German
      .Art_French = Art_French
      .Art_Spanish = Art_Spanish
      .Art_BirdBase = Art_BirdBase
      .Art_Kuerzel_BirdBase = Art_Kuerzel_BirdBase
      .SystemCode = SystemCode
      .ID_TaxaStatus = ID_TaxaStatus
      .FFH = FFH
      .BNatSchG = BNatSchG
      .BfN_Code = BfN_Code
    End With
    ' Contains was checked above, so Add cannot meet a duplicate key here.
    _Data.Add(ID_Art, objArtData)

    Return True
  End Function

End Class
