' Builds a two-column label/value table describing one taxon record read from tblArten and its
' joined lookup tables, and adds helpers that look up parent GUIDs and test WGS84 points against
' stored geometries. GetArtData first maps special IDs (negative record, not mapped, dummy) to
' other IDs and label prefixes, then builds a join query that fits the database engine, runs it
' and annotates red-list values. It then appends one row per attribute to the class field
' _DataTable_ArtData, which each call disposes and replaces before returning it. The geometry
' helpers each create their own GIS data objects and use NetTopologySuite containment or distance
' tests, so they share no state.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class clsFunctions

#Region "Arten"

  ''' <summary>
  ''' Optional Integer parameters defaulting to Nothing arrive as 0, so a negative-record or
  ''' not-mapped ID without its replacement ID is remapped to 0 and then follows the "keine Art
  ''' angegeben" path below.
  ''' </summary>
  Public Function GetArtData(App As clsApplication, ID_Art As Integer,
                             Optional ID_Art_Negativnachweis As Integer = Nothing,
                             Optional ID_Art_NichtKartiert As Integer = Nothing,
                             Optional DummyArt As String = "") As DataTable

    Dim sSQL As New Text.StringBuilder
    Dim strOpen As String = ""
    Dim strClose As String = ""
    Dim iResult As Integer
    Dim DR As System.Data.DataRow
    Dim strWert As String = ""
    Dim strBez As String = ""
    Dim sPrefix As String = ""

    'Art für Negativnachweis ID_Art_Negativnachweis ja/nein
    If IsNegativNachweis(ID_Art) Then
      ' The later IsNichtKartiert and IsDummy checks test the replaced ID, so the order of these
      ' three blocks decides which labels win. strBez prefixes the German name row and sPrefix the
      ' scientific name rows.
      ID_Art = ID_Art_Negativnachweis
      strBez = "Kein Nachweis: "
      sPrefix = "Negativnachweis: "
    End If

    '"keine Daten" ja/nein
    If IsNichtKartiert(ID_Art) Then
      ID_Art = ID_Art_NichtKartiert
      strBez = "Nicht kartierte Art: "
      sPrefix = "Nicht kartierte Art: "
    End If

    If IsDummy(ID_Art) Then
      strBez = "Nicht eingepflegte Art: "
      sPrefix = "Dummy-Art: "
    End If

    ' The previous result is the same field, so a table returned by an earlier call is disposed
    ' here before the new one is built.
    _DataTable_ArtData?.Dispose()
    _DataTable_ArtData = Nothing

    _DataTable_ArtData = New DataTable
    ' Every row added below is a pair of strings: a display label and its value.
    _DataTable_ArtData.Columns.Add("Bezeichnung", Type.GetType("System.String"))
    _DataTable_ArtData.Columns.Add("Wert", Type.GetType("System.String"))

    ' Access requires each join after the first to be nested in brackets. The four opening
    ' brackets match the four strClose values added before the later joins, e.g. "FROM
    ' ((((tblArten LEFT JOIN … ) LEFT JOIN …". For other engines both strings stay empty.
    Select Case App.NetObjects.Access.DBMS(App.Database.OLEDBConnection)
      Case eDBMS.eAccess
        strOpen = "(((("
        strClose = ")"
    End Select

    sSQL.Append("SELECT tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblArten.Art_User AS Art_User, tblArten.Art_Subgenus AS Art_Subgenus, ")
    sSQL.Append("tblArten.RL20016 AS RL20016, tblArtenRLStand.RLStand20016 AS RLStand20016, tblArten.FFH AS FFH, tblArten.BNatSchG as BNatSchG, tblArten.SystemCode AS SystemCode, tblArten.ID_TaxaStatus AS ID_TaxaStatus, ")
    If App.System.Bundesland <> eBundeslaender.Deutschland Then
      ' Concatenating the enum gives its numeric value, so the column names become RL and RLStand
      ' followed by that number. The red-list loop below finds them by scanning column names from
      ' 20001 to 20017.
      sSQL.Append("tblArten.RL" & App.System.Bundesland & " AS RL" & App.System.Bundesland & ", ")
      sSQL.Append("tblArtenRLStand.RLStand" & App.System.Bundesland & " AS RLStand" & App.System.Bundesland & ", ")
    End If
    sSQL.Append("tblArtengruppen.Gruppe AS Artengruppe, tblArtengruppen.Gruppe_wiss AS Artengruppe_Wissenschaftlich, ")    'unbedingt Alias angeben, sonst Work-around erforderlich
    sSQL.Append("tblArtenSecundum.Secundum AS Secundum, tblArtenSecundum.Autor AS SecundumAutor, tblArtenTyp.ArtenTyp AS ArtenTyp, tblArtenTyp.Beschreibung AS ArtenTypBeschreibung, ")
    sSQL.Append("tblArtenMemos.Synonyme AS Synonyme ")
    sSQL.Append("FROM " & strOpen & "tblArten ")
    sSQL.Append("LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe=tblArtengruppen.ID_Gruppe ")
    sSQL.Append(strClose & "LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum=tblArtenSecundum.ID_Secundum ")
    sSQL.Append(strClose & "LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp ")
    sSQL.Append(strClose & "LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art=tblArtenMemos.ID_Art ")
    sSQL.Append(strClose & "LEFT OUTER JOIN tblArtenRLStand ON tblArten.ID_Art=tblArtenRLStand.ID_Art ")
    ' ID_Art is an Integer, so it is appended without quotes. ID 0 normally matches no row, and
    ' later branches avoid reading Rows(0) for it.
    sSQL.Append("WHERE tblArten.ID_Art=" & ID_Art)

    Select Case App.NetObjects.Access.DBMS(App.Database.OLEDBConnection)
      Case eDBMS.eAccess
        ' StringBuilder.Replace changes every occurrence, so all five joins become the Access
        ' form.
        sSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
      Case Else
    End Select

    Dim DS As DataSet = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection,
                                                         sSQL.ToString,
                                                         App.Database.CommandTimeOut,
                                                         False,
                                                         App.Database.OLEDBTransaction,
                                                         True,
                                                         0)

    ' On a failed query the caller gets the fresh table with columns but no rows.
    If DS Is Nothing Then
      Return _DataTable_ArtData
    End If

    ' An unknown non-zero ID also returns an empty table. ID 0 continues so that its placeholder
    ' name rows are still produced.
    If DS.Tables(0).Rows.Count = 0 And ID_Art <> 0 Then Return _DataTable_ArtData

    'Rote Liste 
    If App.Optionen.ViewSettings.IsShowRLStand = True Then
      ' The dataset rows are edited in place before any value is read, so the red-list rows show
      ' the list stand in brackets. For example, RL "3" with RLStand "x" becomes "3 (x)". Only RL
      ' columns whose matching RLStand column was selected are touched.
      For iResult = 20001 To 20017
        If DS.Tables(0).Columns.Contains("RLStand" & iResult) = True Then
          For Each DR In DS.Tables(0).Rows
            If NZ(DR("RLStand" & iResult), "").ToString.Trim <> "" Then
              DR("RL" & iResult) = DR("RL" & iResult) & " (" & NZ(DR("RLStand" & iResult), "").ToString.Trim & ")"
            End If
          Next
        End If
      Next
    End If

    strWert = ""
    ' The scientific-name row is added for every ID that gets this far. The value is the dummy
    ' text, "name author" joined by a space when Autor is present, or "keine Art angegeben" when
    ' the ID is not positive.
    DR = _DataTable_ArtData.NewRow
    DR.Item("Bezeichnung") = "Artbezeichnung (Wissenschaftlich)"
    If IsDummy(ID_Art) Then
      strWert = sPrefix & DummyArt
    Else
      If ID_Art > 0 Then
        If NZ(DS.Tables(0).Rows(0).Item("Autor"), "").ToString.Trim <> "" Then
          strWert = NZ(DS.Tables(0).Rows(0).Item("Art_Wissenschaftlich"), "") & " " & NZ(DS.Tables(0).Rows(0).Item("Autor"), "")
        Else
          strWert = NZ(DS.Tables(0).Rows(0).Item("Art_Wissenschaftlich"), "")
        End If
        If sPrefix.Trim <> "" Then strWert = sPrefix & strWert
      Else
        strWert = "keine Art angegeben"
        If sPrefix.Trim <> "" Then strWert = sPrefix & strWert
      End If
    End If
    DR.Item("Wert") = strWert
    _DataTable_ArtData.Rows.Add(DR)

    If IsDummy(ID_Art) = False And ID_Art > 0 Then
      strWert = NZ(DS.Tables(0).Rows(0).Item("Art_Subgenus"), "")
      ' The subgenus form gets its own row only when it is present and differs from the plain
      ' scientific name. It takes the author and prefix in the same way.
      If strWert.Trim <> "" And strWert.Trim <> NZ(DS.Tables(0).Rows(0).Item("Art_Wissenschaftlich"), "") Then
        DR = _DataTable_ArtData.NewRow
        DR.Item("Bezeichnung") = "Artbezeichnung (mit Untergattung)"
        If NZ(DS.Tables(0).Rows(0).Item("Autor"), "").ToString.Trim <> "" Then
          strWert = NZ(DS.Tables(0).Rows(0).Item("Art_Subgenus"), "") & " " & NZ(DS.Tables(0).Rows(0).Item("Autor"), "")
        Else
          strWert = NZ(DS.Tables(0).Rows(0).Item("Art_Subgenus"), "")
        End If
        If sPrefix.Trim <> "" Then strWert = sPrefix & strWert
        DR.Item("Wert") = strWert
        _DataTable_ArtData.Rows.Add(DR)
      End If
    End If

    strWert = ""
    ' The German-name row uses strBez instead of sPrefix. A negative record therefore reads "Kein
    ' Nachweis: <German name>".
    DR = _DataTable_ArtData.NewRow
    DR.Item("Bezeichnung") = "Artbezeichnung (deutsch)"
    If IsDummy(ID_Art) Then
      strWert = strBez & DummyArt
    Else
      If ID_Art > 0 Then
        strWert = NZ(DS.Tables(0).Rows(0).Item("Art_Deutsch"), "")
        If strBez.Trim <> "" Then strWert = strBez & strWert
      Else
        strWert = "keine Art angegeben"
        If strBez.Trim <> "" Then strWert = strBez & strWert
      End If
    End If
    DR.Item("Wert") = strWert
    _DataTable_ArtData.Rows.Add(DR)

    ' For ID 0 the table ends after the name rows. Every later row reads Rows(0), which need not
    ' exist for this ID.
    If ID_Art = 0 Then
      Return _DataTable_ArtData
    End If

    If IsDummy(ID_Art) Then
      Return _DataTable_ArtData
    End If

    If NZ(DS.Tables(0).Rows(0).Item("Synonyme"), "").ToString.Trim <> "" Then
      DR = _DataTable_ArtData.NewRow
      DR.Item("Bezeichnung") = "Artbezeichnung (andere Schreibweisen)"
      ' Synonyms are stored pipe-separated and shown comma-separated, e.g. "A|B" becomes "A, B".
      DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("Synonyme"), "").ToString.Trim.Replace("|", ", ")
      _DataTable_ArtData.Rows.Add(DR)
    End If

    If NZ(DS.Tables(0).Rows(0).Item("Art_User"), "").ToString.Trim <> "" Then
      DR = _DataTable_ArtData.NewRow
      DR.Item("Bezeichnung") = "Artbezeichnung (Benutzer)"
      DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("Art_User"), "")
      _DataTable_ArtData.Rows.Add(DR)
    End If

    If NZ(DS.Tables(0).Rows(0).Item("Secundum"), "").ToString.Trim <> "" Then
      DR = _DataTable_ArtData.NewRow
      DR.Item("Bezeichnung") = "Secundum"
      If NZ(DS.Tables(0).Rows(0).Item("SecundumAutor"), "").ToString.Trim <> "" Then
        DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("Secundum"), "") & ", Autor: " & NZ(DS.Tables(0).Rows(0).Item("SecundumAutor"), "")
      Else
        DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("Secundum"), "")
      End If
      _DataTable_ArtData.Rows.Add(DR)
    End If


    If NZ(DS.Tables(0).Rows(0).Item("ArtenTyp"), "").ToString.Trim <> "" Then
      DR = _DataTable_ArtData.NewRow
      DR.Item("Bezeichnung") = "Taxon-Typ"
      ' The description is appended as "Typ / Beschreibung" only when it differs from the type
      ' text, so identical values are not shown twice.
      If NZ(DS.Tables(0).Rows(0).Item("ArtenTyp"), "").ToString.Trim <> NZ(DS.Tables(0).Rows(0).Item("ArtenTypBeschreibung"), "").ToString.Trim Then
        DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("ArtenTyp"), "") & " / " & NZ(DS.Tables(0).Rows(0).Item("ArtenTypBeschreibung"), "")
      Else
        DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("ArtenTyp"), "")
      End If
      _DataTable_ArtData.Rows.Add(DR)
    End If

    'Taxon-Status
    DR = _DataTable_ArtData.NewRow
    DR.Item("Bezeichnung") = "Taxon-Status"
    ' A null status becomes 0 before the cast to eTaxaStatus. GetEnumDescription then supplies the
    ' display text.
    DR.Item("Wert") = clsEnums.GetEnumDescription(CType(CInt(NZ(DS.Tables(0).Rows(0).Item("ID_TaxaStatus"), 0)), clsEnums.eTaxaStatus))
    _DataTable_ArtData.Rows.Add(DR)

    If NZ(DS.Tables(0).Rows(0).Item("Artengruppe_Wissenschaftlich"), "").ToString.Trim() <> "" Then
      DR = _DataTable_ArtData.NewRow
      DR.Item("Bezeichnung") = "Artengruppe"

      ' Both group names are shown, German first, only when they differ; otherwise only the
      ' scientific group name is shown.
      If NZ(DS.Tables(0).Rows(0).Item("Artengruppe_Wissenschaftlich"), "").ToString.Trim() <> NZ(DS.Tables(0).Rows(0).Item("Artengruppe"), "").ToString.Trim Then
        DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("Artengruppe"), "").ToString.Trim & " / " & NZ(DS.Tables(0).Rows(0).Item("Artengruppe_Wissenschaftlich"), "").ToString.Trim
      Else
        DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("Artengruppe_Wissenschaftlich"), "").ToString.Trim
      End If
      _DataTable_ArtData.Rows.Add(DR)
    End If

    DR = _DataTable_ArtData.NewRow
    ' The BNatSchG, Rote Liste Deutschland and Natura 2000 rows are added even when their values
    ' are null, which NZ turns into "".
    DR.Item("Bezeichnung") = "Schutzstatus nach BNatSchG"
    DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("BNatSchG"), "")
    _DataTable_ArtData.Rows.Add(DR)

    DR = _DataTable_ArtData.NewRow
    DR.Item("Bezeichnung") = "Rote Liste Deutschland"
    DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("RL20016"), "")
    _DataTable_ArtData.Rows.Add(DR)

    If App.System.Bundesland <> eBundeslaender.Deutschland Then
      DR = _DataTable_ArtData.NewRow
      ' The state's red-list row reads the same numbered RL column that was added to the SELECT
      ' for a non-Deutschland setting.
      DR.Item("Bezeichnung") = "Rote Liste " & GetBundeslandName(App.System.Bundesland)
      DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("RL" & App.System.Bundesland), "")
      _DataTable_ArtData.Rows.Add(DR)
    End If

    DR = _DataTable_ArtData.NewRow
    DR.Item("Bezeichnung") = "Natura 2000"
    DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("FFH"), "")
    _DataTable_ArtData.Rows.Add(DR)

    If NZ(DS.Tables(0).Rows(0).Item("SystemCode"), "").ToString.Trim <> "" Then
      DR = _DataTable_ArtData.NewRow
      DR.Item("Bezeichnung") = "System-Code"
      DR.Item("Wert") = NZ(DS.Tables(0).Rows(0).Item("SystemCode"), "")
      _DataTable_ArtData.Rows.Add(DR)
    End If

    ' Only the dataset is released; the returned table is the field itself and stays alive until
    ' the next call.
    If Not (DS Is Nothing) Then DS.Dispose()
    DS = Nothing

    Return _DataTable_ArtData

  End Function

  ''' <summary>
  ''' Returns the parent region's GUID. NZ turns a missing row or a null parent into "", so a
  ''' top-level or unknown region gives "".
  ''' </summary>
  Public Function GetGUID_Region_Parent(App As clsApplication, GUID_Region As String) As String
    Return NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Parent FROM tblRegionen WHERE GUID_Region=" & FormatGUID(GUID_Region, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
  End Function

  ''' <summary>
  ''' Same lookup as for regions, applied to tblGeometrie. An unknown place or one without a parent
  ''' yields "".
  ''' </summary>
  Public Function GetGUID_Ort_Parent(App As clsApplication, GUID_Ort As String) As String
    Return NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Parent FROM tblGeometrie WHERE GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
  End Function

  ''' <summary>
  ''' Geometries 1 to 3 are tested in order, and the first one containing the point decides the
  ''' region: 1 Alpin, 2 Kontinental, 3 Atlantisch. A point in none of them, including one lying
  ''' only on a boundary (NTS Contains excludes the boundary), gives Nicht_Erkannt.
  ''' </summary>
  Public Function GetFFHBioReg(xWGS84 As Double, yWGS84 As Double) As clsEnums.eBioGeogrRegion

    Dim GS As New NORNERIO.Standard.GIS.clsData
    Dim GF As New NORNERIO.Standard.GIS.clsGeometryFactory
    Dim G As NetTopologySuite.Geometries.Geometry

    For LoopCount As Integer = 1 To 3

      G = GS.GetGeometry(CType(LoopCount, NORNERIO.Standard.GIS.clsData.eGeometrys)) 'Biogeoraphische Regionen

      ' The point is built as (x, y), so it must use the same axis order as the stored geometries.
      If G.Contains(GF.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))) Then
        Select Case LoopCount
          Case 1
            Return clsEnums.eBioGeogrRegion.Alpin
          Case 3
            Return clsEnums.eBioGeogrRegion.Atlantisch
          Case 2
            Return clsEnums.eBioGeogrRegion.Kontinental
          Case Else
            Return clsEnums.eBioGeogrRegion.Kontinental
        End Select
      End If

    Next

    Return clsEnums.eBioGeogrRegion.Nicht_Erkannt

  End Function

  Public Function GetLand(xWGS84 As Double, yWGS84 As Double) As clsEnums.eLand

    Dim GS As New NORNERIO.Standard.GIS.clsData
    Dim GF As New NORNERIO.Standard.GIS.clsGeometryFactory
    Dim G As NetTopologySuite.Geometries.Geometry
    Dim Point As NetTopologySuite.Geometries.Geometry

    G = GS.GetGeometry(CType(4, NORNERIO.Standard.GIS.clsData.eGeometrys)) 'Deutschland
    G.Buffer(0.001)

    Point = GF.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))

    ' A distance of 0 covers points inside the shape and points on its border. Any other distance
    ' gives Nicht_erkannt.
    If G.Distance(Point) = 0 Then
      Return clsEnums.eLand.Deutschland
    End If

    Return clsEnums.eLand.Nicht_erkannt

  End Function

  Public Function GetDistanceDeutschland(xWGS84 As Double, yWGS84 As Double) As Double

    Dim GS As New NORNERIO.Standard.GIS.clsData
    Dim GF As New NORNERIO.Standard.GIS.clsGeometryFactory
    Dim G As NetTopologySuite.Geometries.Geometry

    ' Infinite coordinates return 0, which callers cannot tell apart from a point inside Germany.
    ' NaN is not checked here.
    If Double.IsInfinity(xWGS84) Then Return 0
    If Double.IsInfinity(yWGS84) Then Return 0

    G = GS.GetGeometry(CType(4, NORNERIO.Standard.GIS.clsData.eGeometrys)) 'Deutschland
    ' NetTopologySuite measures planar distance in the units of the geometry's coordinates, not
    ' metres. Points inside the shape give 0.
    Return G.Distance(GF.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84)))

  End Function

#End Region

End Class
