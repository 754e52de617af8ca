' Serves map layers from an observation database. It opens a tested database connection from an
' encrypted connection string and builds SQL text for the WFS and WMS query builders, covering
' observation records and place geometries. It then coarsens each returned observation's
' coordinates to a grid-cell centre according to a tolerance level. The observation query builders
' all take their filter from GetDataQuery_WhereClause, strip its leading WHERE and append it after
' a fixed coordinate-range condition. On the filled DataSet, UpdateDatasetCoords picks a target
' tolerance per row and calls GetDataFromToleranz, which uses ProjectPoint, GetTK25 and GetLAEA10
' to find the cell and its centre.
Imports System.Data.SqlClient
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses


Public Class clsMapServerFunctions
    ''' <summary>
    ''' Shared helper for decrypting connection strings, creating provider-specific connections and
    ''' detecting the DBMS behind a connection object.
    ''' </summary>
    Private _Acc As New NORNERIO.Standard.Components.clsAccess
    ''' <summary>
    ''' Projection helper that ProjectPoint delegates to; GetDataFromToleranz reaches it only
    ''' through ProjectPoint.
    ''' </summary>
    Private _Proj As New NORNERIO.Standard.GIS.clsProjection

    ''' <summary>
    ''' Returns Nothing for a blank input, or when decryption yields blank text. Otherwise the
    ''' decrypted string is parsed into connection properties and passed to
    ''' ConnectDataBase_Properties. What comes back is either a connection that was opened once and
    ''' closed again, or Nothing. The return type is Object because the concrete connection class
    ''' depends on the DBMS found in the string.
    ''' </summary>
    Public Function GetConnection(ConnectionString As String) As Object
        Dim Encrypted As String = ""
        Dim oData As NORNERIO.Standard.Components.clsUDLData = Nothing
        Dim oProps As NORNERIO.Standard.Controls.DataBaseConnectionProperties = Nothing
        Dim oCnn As Object = Nothing

        If ConnectionString.Trim = "" Then
            Return Nothing
        End If

        Encrypted = ConnectionString
        ' The trimmed input is decrypted, so despite its name this variable ends up holding the
        ' plain connection string that is parsed below.
        Encrypted = _Acc.ConnectionString_Decrypt(ConnectionString.Trim)
        If Not Encrypted.Trim = "" Then
            oData = New NORNERIO.Standard.Components.clsUDLData
            oData.FromConnectionString(Encrypted)
            oProps = New NORNERIO.Standard.Controls.DataBaseConnectionProperties
            With oProps
                .ServerName = oData.DataSource
                .IntegratedSecurity = oData.IntegratedSecurity
                .InitialCatalog = oData.InitialCatalog
                .Password = oData.Password
                .UserID = oData.UserID
                .DBMS = oData.DBMS
                .AttachDBFilename = oData.AttachDBFilename
            End With
            ' Passes True explicitly for SetOracleToCI, the same as the optional default; the flag
            ' only has an effect on the Oracle branch.
            oCnn = ConnectDataBase_Properties(oProps, True)
        End If
        Return oCnn
    End Function
    ''' <summary>
    ''' Picks the provider by DBMS and builds the connection through _Acc. It opens the connection
    ''' once to prove the server and credentials work, then closes it and returns the closed object.
    ''' It returns Nothing for a null properties object, an empty server name, a DBMS outside the
    ''' four handled cases, or any exception raised while creating or opening.
    ''' </summary>
    Private Function ConnectDataBase_Properties(oProps As NORNERIO.Standard.Controls.DataBaseConnectionProperties, Optional SetOracleToCI As Boolean = True) As Object

        If oProps Is Nothing Then Return Nothing

        Try

            Select Case oProps.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    If Not (oProps.ServerName = "") Then
                        Dim oCnn As SqlConnection
                        oCnn = _Acc.GetConnection_SQLClient(oProps.ServerName, oProps.InitialCatalog, oProps.IntegratedSecurity, oProps.UserID, oProps.Password, oProps.AttachDBFilename)
                        If oCnn Is Nothing Then Return Nothing
                        ' Opening is only a reachability check. The Close on the next line means
                        ' every caller receives a closed connection and must open it again before
                        ' use.
                        If Not (oCnn.State = ConnectionState.Open) Then oCnn.Open()
                        oCnn.Close()
                        Return oCnn
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    If Not (oProps.ServerName = "") Then
                        Dim oCnn As Oracle.ManagedDataAccess.Client.OracleConnection
                        ' The Oracle call takes only server, user and password. Initial catalog,
                        ' integrated security and the attached file name are ignored for this
                        ' DBMS.
                        oCnn = _Acc.GetConnection_OracleClient(oProps.ServerName, oProps.UserID, oProps.Password, SetOracleToCI)
                        If oCnn Is Nothing Then Return Nothing
                        If Not (oCnn.State = ConnectionState.Open) Then oCnn.Open()
                        oCnn.Close()
                        Return oCnn
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                    If Not (oProps.ServerName = "") Then
                        Dim oCnn As MySql.Data.MySqlClient.MySqlConnection
                        oCnn = _Acc.GetConnection_MySql(oProps.ServerName, oProps.InitialCatalog, oProps.UserID, oProps.Password)
                        If oCnn Is Nothing Then Return Nothing
                        If Not (oCnn.State = ConnectionState.Open) Then oCnn.Open()
                        oCnn.Close()
                        Return oCnn
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    If Not (oProps.ServerName = "") Then
                        Dim oCnn As Npgsql.NpgsqlConnection
                        oCnn = _Acc.GetConnection_Npgsql(oProps.ServerName, oProps.InitialCatalog, oProps.UserID, oProps.Password)
                        If oCnn Is Nothing Then Return Nothing
                        If Not (oCnn.State = ConnectionState.Open) Then oCnn.Open()
                        oCnn.Close()
                        Return oCnn
                    End If

            End Select

        Catch ex As Exception
            ' Any failure, including a refused login, is swallowed here, so callers cannot tell a
            ' bad password from an unreachable server.
            Return Nothing

        End Try
        ' Reached when the DBMS matched a case but its server name was empty, or when no case
        ' matched.
        Return Nothing
    End Function
    ''' <summary>
    ''' Tests a column name against a fixed set of observation columns. The name is trimmed and both
    ''' sides are lowercased, so " ID_ART " matches. Any name outside the list returns False.
    ''' </summary>
    Public Function DefaultFields_Contains(FieldName As String) As Boolean
        Select Case FieldName.Trim.ToLower
            Case "ID_Daten".ToLower : Return True
            Case "GUID_Daten".ToLower : Return True
            Case "Datum".ToLower : Return True
            Case "ID_Art".ToLower : Return True
            Case "ID_Kategorie".ToLower : Return True
            Case "Art_Deutsch".ToLower : Return True
            Case "Art_Wissenschaftlich".ToLower : Return True
            Case "Autor".ToLower : Return True
            Case "xWGS84".ToLower : Return True
            Case "yWGS84".ToLower : Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Same trimmed, case-insensitive lookup for the place-layer columns; these three names appear
    ''' in both place queries below.
    ''' </summary>
    Public Function DefaultFields_Orte_Contains(FieldName As String) As Boolean
        Select Case FieldName.Trim.ToLower
            Case "ID_Ort".ToLower : Return True
            Case "GUID_Ort".ToLower : Return True
            Case "Ortsbezeichnung".ToLower : Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Only WKB is listed. It is the binary geometry column that both place queries select.
    ''' </summary>
    Public Function ExcludeFields_Orte_Contains(FieldName As String) As Boolean
        Select Case FieldName.Trim.ToLower
            Case "WKB".ToLower : Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Lists the observer GUID, the anonymity flag, DummyArt and the six
    ''' Negativnachweis/NichtKartiert name aliases that GetDataQuery_WFS produces, matched
    ''' case-insensitively after trimming.
    ''' </summary>
    Public Function ExcludeFields_Contains(FieldName As String) As Boolean
        Select Case FieldName.Trim.ToLower
            Case "GUID_Beobachter".ToLower : Return True
            Case "IsAnonymous".ToLower : Return True
            Case "DummyArt".ToLower : Return True
            Case "Negativnachweis_Art_Deutsch".ToLower : Return True
            Case "Negativnachweis_Art_wissenschaftlich".ToLower : Return True
            Case "Negativnachweis_Autor".ToLower : Return True
            Case "NichtKartiert_Art_Deutsch".ToLower : Return True
            Case "NichtKartiert_Art_wissenschaftlich".ToLower : Return True
            Case "NichtKartiert_Autor".ToLower : Return True

            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Serialises the geometry with the NetTopologySuite GML2 writer into an in-memory stream, then
    ''' turns the stream's bytes into a string.
    ''' </summary>
    Public Function GeometryToGML(oGeometrie As NetTopologySuite.Geometries.Geometry) As String
        Dim oMem As New IO.MemoryStream
        Dim oWriter As New NetTopologySuite.IO.GML2.GMLWriter
        Dim sGML As String = ""
        oWriter.Write(oGeometrie, oMem)
        ' The bytes are decoded with the process default encoding, so non-ASCII text in the GML
        ' depends on the platform's default code page.
        sGML = Text.Encoding.Default.GetString(oMem.ToArray)
        Return sGML
    End Function
    ''' <summary>
    ''' Builds the feature query in two levels. An inner SELECT over tblDaten, aliased A, applies
    ''' the coordinate-range filter, the quality/usage/sensitivity filter and the caller's clause.
    ''' An outer SELECT then joins the lookup tables for species names, units, behaviour and similar
    ''' fields. Only the DBMS of oCnn is read; nothing is executed here. Any exception yields an
    ''' empty string.
    ''' </summary>
    Public Function GetDataQuery_WFS(WhereClause As String,
                                     MaxRecords As Integer,
                                     Exclude_Quality_NoValue As Boolean,
                                     Exclude_Quality_False As Boolean,
                                     Exclude_SensitiveSpecies As Boolean,
                                     Exclude_Verwendung As Boolean,
                                     ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender,
                                     IDsSensitiveSpecies As String,
                                     oCnn As Object) As String

        Dim oSQL As New StringBuilder
        Dim sWhereClauseEx As String = ""

        Try

            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(WhereClause, "")
            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(WhereClause, True)
            IDsSensitiveSpecies = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(IDsSensitiveSpecies, False)

            'Erzeugen der Where Clause:

            sWhereClauseEx = GetDataQuery_WhereClause(WhereClause, "", "", "", "",
                                                      eJoinMode.Oder, True,
                                                      Exclude_Quality_NoValue, Exclude_Quality_False, Exclude_SensitiveSpecies, Exclude_Verwendung,
                                                      ID_Bundesland,
                                                      IDsSensitiveSpecies)

            ' GetDataQuery_WhereClause returns text such as " WHERE (...)". After Trim,
            ' Substring(5) drops the five letters of WHERE, leaving " (...)", which is appended
            ' after " AND " further down.
            If sWhereClauseEx.ToUpper.Trim.StartsWith("WHERE") Then sWhereClauseEx = sWhereClauseEx.Trim.Substring(5)

            oSQL.Append("SELECT A.*,")
            oSQL.Append("tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, tblArten.Autor AS Autor, tblArten.Art_Kuerzel AS Art_Kuerzel, ")
            oSQL.Append("TabNegativnachweis.Art_Deutsch AS Negativnachweis_Art_Deutsch, TabNegativnachweis.Art_wissenschaftlich AS Negativnachweis_Art_wissenschaftlich, TabNegativnachweis.Autor AS Negativnachweis_Autor, ")
            oSQL.Append("TabNichtKartiert.Art_Deutsch AS NichtKartiert_Art_Deutsch, TabNichtKartiert.Art_wissenschaftlich AS NichtKartiert_Art_wissenschaftlich, TabNichtKartiert.Autor AS NichtKartiert_Autor, ")
            oSQL.Append("tblEinheiten.Einheit, tblNachweistyp.Nachweistyp, tblVerhalten.Verhalten, tblReproduktion.Reproduktion, ")
            oSQL.Append("tblToleranz.Toleranz AS Toleranz, TabGenauigkeitAnzahl.ItemValue AS GenauigkeitAnzahl, TabGenauigkeitDatum.ItemValue AS GenauigkeitDatum, tblQualitaet.Qualitaet AS Qualitaet ")

            oSQL.Append("FROM (")

            oSQL.Append("SELECT ")
            ' TOP sits in the inner query, so the row limit applies to tblDaten rows before the
            ' outer lookup joins. A MaxRecords of 0 or less means no limit.
            If MaxRecords > 0 Then oSQL.Append("TOP " & MaxRecords & " ")

            oSQL.Append("tblDaten.ID_Daten, tblDaten.GUID_Daten, ")


            ' ID_Herausgabe, ToleranzInfo and ID_Toleranz_Soll are the columns UpdateDatasetCoords
            ' reads or fills later. The two placeholders are selected here so the result already
            ' carries them.
            oSQL.Append("tblArtendetails.Wert_Long AS ID_Herausgabe, '' AS ToleranzInfo, tblDaten.ID_Toleranz AS ID_Toleranz_Soll, ")

            oSQL.Append("tblDaten.Ortsbezeichnung, tblDaten.MTB, tblDaten.LAEACellCode, tblDaten.LAEARaster, tblDaten.Raster, tblDaten.Datum, " &
                              "tblDaten.Monat, tblDaten.Jahr, tblDaten.ID_Art, tblDaten.ID_Art_Negativnachweis, tblDaten.ID_Art_NichtKartiert, ")

            ' The formatted date text uses FORMAT and is added only for SQL Server. On other
            ' systems the result has no Datum_Text column.
            Select Case _Acc.DBMS(oCnn)

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    oSQL.Append("CASE WHEN tblDaten.Datum IS NULL THEN '' ELSE FORMAT(tblDaten.Datum,'yyyy-MM-dd-HH-mm') END AS Datum_Text, ")

                Case Else

            End Select

            oSQL.Append("tblDaten.ID_Kategorie, ")

            oSQL.Append("tblDaten.GUID_Beobachter, tblBeobachter.Beobachter, ")

            oSQL.Append("tblDaten.GUID_Bestimmer, TabBestimmer.Beobachter AS Bestimmer, ")

            oSQL.Append("tblDaten.GUID_Herkunft, tblHerkunft.Herkunft, ")
            oSQL.Append("tblDaten.GUID_Sammlung, tblSammlung.Sammlung, ")
            oSQL.Append("tblDaten.GUID_Atlas, tblAtlas.Atlas, ")

            oSQL.Append("tblDaten.xWGS84, tblDaten.yWGS84, tblDaten.Anzahl_Min AS Anzahl, tblDaten.Anzahl_Max AS Anzahl_Maximum, " &
                              "tblDaten.AnzahlMaennl AS Anzahl_Maennlich, tblDaten.AnzahlWeibl AS Anzahl_Weiblich, " &
                              "tblDaten.AnzahlBluehend AS Anzahl_Bluehend, tblDaten.AnzahlNichtBluehend AS Anzahl_Nicht_Bluehend, tblDaten.Region AS Region, " &
                              "tblDaten.Details AS Anzahl_Details, tblDaten.MTBQ AS MTBQ, tblDaten.Bemerkung AS Bemerkung, tblDaten.Hoehe AS Hoehe, tblDaten.Biotop AS Biotop, ")

            oSQL.Append("tblDaten.ID_Nachweistyp, tblDaten.ID_Verhalten, tblDaten.ID_Reproduktion, tblDaten.ID_Herausgabegenauigkeit, " &
                              "tblDaten.ID_Einheit, tblDaten.ID_Toleranz, tblDaten.ID_GenauigkeitAnzahl, tblDaten.ID_GenauigkeitDatum, tblDaten.ID_Qualitaet, ")

            oSQL.Append("TabDummyArt.Wert AS DummyArt, ")

            oSQL.Append("'' AS Negativnachweis, '' AS Nicht_kartierte_Art, '' AS Nicht_eingepflegte_Art")

            oSQL.Append(" FROM tblDaten ")
            oSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")

            oSQL.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
            oSQL.Append("LEFT OUTER JOIN tblBeobachter TabBestimmer ON tblDaten.GUID_Bestimmer=TabBestimmer.GUID_Beobachter ")

            oSQL.Append("LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
            oSQL.Append("LEFT OUTER JOIN tblSammlung ON tblDaten.GUID_Sammlung=tblSammlung.GUID_Sammlung ")
            oSQL.Append("LEFT OUTER JOIN tblAtlas ON tblDaten.GUID_Atlas=tblAtlas.GUID_Atlas ")

            ' The extra condition on ID_UF sits in the ON clause, not in WHERE. Observations
            ' without a matching detail row are therefore kept, with DummyArt set to NULL.
            oSQL.Append("LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")

            ' Likewise, the reference and state conditions are part of the join. A species without
            ' a matching detail row keeps its observation and gets a NULL ID_Herausgabe.
            oSQL.Append("LEFT OUTER JOIN tblArtendetails ON tblDaten.ID_Art=tblArtendetails.ID_Art AND tblArtendetails.ID_Referenz=86 AND tblArtendetails.ID_Bundesland=" & CInt(ID_Bundesland) & " ")

            ' Rows with missing coordinates, or coordinates outside the longitude range -180..180
            ' and latitude range -90..90, never reach the map layer, whatever filter the caller
            ' passes.
            oSQL.Append("WHERE NOT tblDaten.xWGS84 IS NULL AND NOT tblDaten.yWGS84 IS NULL AND tblDaten.xWGS84 BETWEEN -180 AND 180 AND tblDaten.yWGS84 BETWEEN -90 AND 90")

            If Not (sWhereClauseEx.Trim = "") Then
                'Konkreter Filter:
                oSQL.Append(" AND " & sWhereClauseEx)
            End If

            ' Closes the inner query under alias A. The outer joins below refer only to A's
            ' columns, so every tblDaten field they need must be selected above.
            oSQL.Append(") A ")

            oSQL.Append("LEFT OUTER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")

            ' tblArten is joined three times under different aliases to resolve the main,
            ' Negativnachweis and NichtKartiert species IDs independently.
            oSQL.Append("LEFT OUTER JOIN tblArten TabNegativnachweis ON A.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
            oSQL.Append("LEFT OUTER JOIN tblArten TabNichtKartiert ON A.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")

            oSQL.Append("LEFT OUTER JOIN tblNachweistyp ON A.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
            oSQL.Append("LEFT OUTER JOIN tblVerhalten ON A.ID_Verhalten=tblVerhalten.ID_Verhalten ")
            oSQL.Append("LEFT OUTER JOIN tblReproduktion ON A.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")

            oSQL.Append("LEFT OUTER JOIN tblEinheiten ON A.ID_Einheit=tblEinheiten.ID_Einheit ")
            oSQL.Append("LEFT OUTER JOIN tblToleranz ON A.ID_Toleranz=tblToleranz.ID_Toleranz ")
            oSQL.Append("LEFT OUTER JOIN tblQualitaet ON A.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
            oSQL.Append("LEFT OUTER JOIN tblUserRefList TabGenauigkeitAnzahl ON A.ID_GenauigkeitAnzahl=TabGenauigkeitAnzahl.ID_URef ")
            oSQL.Append("LEFT OUTER JOIN tblUserRefList TabGenauigkeitDatum ON A.ID_GenauigkeitDatum=TabGenauigkeitDatum.ID_URef ")


            Return oSQL.ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Builds the place query on tblGeometrie. It keeps rows not flagged as deleted whose geometry
    ''' type equals the given enum value, optionally restricted to one place type, with the caller's
    ''' clause ANDed on. Exceptions yield an empty string.
    ''' </summary>
    Public Function GetDataQuery_WFS_Orte(WhereClause As String,
                                          ID_Geometrietype As eMapServiceLayerGeometrieType,
                                          ID_Ortstyp As Integer,
                                          MaxRecords As Integer) As String

        Dim oSQL As New StringBuilder

        Try

            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(WhereClause, "")
            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(WhereClause, True)

            oSQL.Append("SELECT ")
            If MaxRecords > 0 Then oSQL.Append("TOP " & MaxRecords & " ")

            oSQL.Append("tblGeometrie.ID_Ort, tblGeometrie.GUID_Ort, ")
            oSQL.Append("tblGeometrie.Ortsbezeichnung, tblGeometrie.MTB, ")
            oSQL.Append("tblGeometrie.xWGS84, tblGeometrie.yWGS84, tblGeometrie.WKB, ")
            oSQL.Append("tblGeometrie.Region AS Region, ")
            oSQL.Append("tblGeometrie.MTBQ AS MTBQ, tblGeometrie.Bemerkung AS Bemerkung, tblGeometrie.Hoehe AS Hoehe, tblGeometrie.Biotop AS Biotop ")

            oSQL.Append("FROM tblGeometrie ")
            ' Under SQL comparison rules, NOT (NULL=1) is not true, so rows whose Flag_Deleted is
            ' NULL are dropped along with those flagged 1.
            oSQL.Append("WHERE NOT tblGeometrie.Flag_Deleted=1 ")
            ' A NULL geometry type is compared as 0, so such rows match when the enum value passed
            ' is 0.
            oSQL.Append("AND ISNULL(tblGeometrie.Geometrietyp,0)=" & CInt(ID_Geometrietype) & " ")
            ' An ID_Ortstyp of 0 or less skips the place-type restriction. A positive value limits
            ' rows to places listed for that type in tblGeometrieOrtstypen.
            If ID_Ortstyp > 0 Then oSQL.Append("AND tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & ID_Ortstyp & ") ")
            If Not (WhereClause.Trim = "") Then oSQL.Append("AND (" & WhereClause & ")")


            Return oSQL.ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Assembles a WHERE clause in three layers: quality, usage and sensitive-species exclusions; a
    ''' category/group and origin filter combined by JoinMode; and finally the caller's clause. Each
    ''' non-empty layer is parenthesised and ANDed. The result is empty when every input is empty,
    ''' and otherwise starts with " WHERE (".
    ''' </summary>
    Public Function GetDataQuery_WhereClause(WhereClause As String,
                                             GUID_Beobachter As String,
                                             IDsKategorieInSQL As String,
                                             IDsGruppeInSQL As String,
                                             GUIDsHerkunftInSQL As String,
                                             JoinMode As eJoinMode,
                                             AllBeobachtungen As Boolean,
                                             Exclude_Quality_NoValue As Boolean,
                                             Exclude_Quality_False As Boolean,
                                             Exclude_SensitiveSpecies As Boolean,
                                             Exclude_Verwendung As Boolean,
                                             ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender,
                                             IDsSensitiveSpecies As String) As String


        Dim sWhereClauseBase As String = ""
        Dim sWhereClauseDataFilter As String = ""
        Dim sCategoryInfo As String = ""
        Dim sHerkunft As String = ""
        Dim sWhereClauseVoll As String = ""
        Dim sWhereClauseOrtstyp As String = ""
        Dim oJoin As New StringBuilder

        'Konstanten auslesen:
        WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(WhereClause, "")
        WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(WhereClause, True)
        IDsKategorieInSQL = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(IDsKategorieInSQL, False)
        IDsGruppeInSQL = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(IDsGruppeInSQL, False)
        GUIDsHerkunftInSQL = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(GUIDsHerkunftInSQL, False)
        IDsSensitiveSpecies = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(IDsSensitiveSpecies, False)
        GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(GUID_Beobachter, False)

        oJoin.Clear()

        'Exclude Quality:
        If Exclude_Quality_False = True And Exclude_Quality_NoValue = True Then
            ' ISNULL maps a missing quality to 0. With both flags set, the two value sets (0,5)
            ' and (1,3) are merged into one IN list.
            oJoin.Append("NOT ISNULL(tblDaten.ID_Qualitaet,0) IN (0,1,3,5)")
        ElseIf Exclude_Quality_False = True Then
            oJoin.Append("NOT ISNULL(tblDaten.ID_Qualitaet,0) IN (1,3)")
        ElseIf Exclude_Quality_NoValue = True Then
            oJoin.Append("NOT ISNULL(tblDaten.ID_Qualitaet,0) IN (0,5)")
        End If

        If Exclude_Verwendung = True Then
            If oJoin.Length > 0 Then oJoin.Append(" AND ")
            ' Excluded usage values 3 and 4 apply regardless of the quality flags. A missing usage
            ' counts as 0, so those rows are kept.
            oJoin.Append("NOT ISNULL(tblDaten.ID_Verwendung,0) IN (3,4)")
        End If

        If Exclude_SensitiveSpecies = True Then
            If oJoin.Length > 0 Then oJoin.Append(" AND ")
            ' A correlated count over species details for the given state: an observation passes
            ' only when its species has no reference-28 value in the sensitive list.
            ' IDsSensitiveSpecies must be a non-empty list of SQL values, or the IN () is invalid.
            oJoin.Append("(SELECT COUNT(*) FROM tblArtenDetails WHERE tblArtenDetails.ID_Art = tblDaten.ID_Art AND tblArtenDetails.ID_Referenz=28 AND tblArtenDetails.Wert_Long IN (" & IDsSensitiveSpecies & ") AND ID_Bundesland=" & CInt(ID_Bundesland) & ")=0")
        End If

        sWhereClauseBase = oJoin.ToString

        If AllBeobachtungen = False Then
            If Not (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Beobachter) = True) Then
            End If
        End If

        'Kategorien und Gruppen in Where-Statement: sCategorieInfo:
        If Not (IDsKategorieInSQL.Trim = "") AndAlso Not (IDsGruppeInSQL.Trim = "") Then
            ' With both lists present, a species qualifies if it matches either the category or
            ' the group.
            sCategoryInfo = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Kategorie IN (" & IDsKategorieInSQL.Trim & ") OR ID_Gruppe IN (" & IDsGruppeInSQL.Trim & "))"
        ElseIf Not (IDsKategorieInSQL.Trim = "") Then
            sCategoryInfo = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Kategorie IN (" & IDsKategorieInSQL.Trim & "))"
        ElseIf Not (IDsGruppeInSQL.Trim = "") Then
            sCategoryInfo = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe IN (" & IDsGruppeInSQL.Trim & "))"
        End If

        'Herkunft:
        If Not (GUIDsHerkunftInSQL.Trim = "") Then
            sHerkunft = "tblDaten.GUID_Herkunft IN (" & GUIDsHerkunftInSQL & ")"
        End If

        ' Category and origin are joined by AND for Und and by OR for Oder; when only one of them
        ' is present it is used alone.
        If Not (sCategoryInfo.Trim = "") AndAlso Not (sHerkunft.Trim = "") Then
            Select Case JoinMode
                Case eJoinMode.Und
                    sWhereClauseDataFilter = "(" & sCategoryInfo.Trim & " AND " & sHerkunft.Trim & ")"
                Case eJoinMode.Oder
                    sWhereClauseDataFilter = "(" & sCategoryInfo.Trim & " OR " & sHerkunft.Trim & ")"
            End Select
        ElseIf Not (sCategoryInfo.Trim = "") Then
            sWhereClauseDataFilter = sCategoryInfo.Trim
        ElseIf Not (sHerkunft.Trim = "") Then
            sWhereClauseDataFilter = sHerkunft.Trim
        End If

        ' Example: with only Exclude_Quality_False set and no category or origin, the base filter
        ' is wrapped on its own, giving "(NOT ISNULL(tblDaten.ID_Qualitaet,0) IN (1,3))".
        If Not (sWhereClauseDataFilter.Trim = "") AndAlso Not (sWhereClauseBase.Trim = "") Then
            sWhereClauseDataFilter = "(" & sWhereClauseDataFilter & " AND " & sWhereClauseBase & ")"
        ElseIf Not (sWhereClauseBase.Trim = "") Then
            sWhereClauseDataFilter = "(" & sWhereClauseBase & ")"
        ElseIf Not (sWhereClauseDataFilter.Trim = "") Then
            sWhereClauseDataFilter = "(" & sWhereClauseDataFilter & ")"
        End If

        ' The builder is reset so it now accumulates the final clause. The first non-empty piece
        ' therefore takes the " WHERE (" form.
        oJoin.Clear()

        'Gesamtstatement:
        If Not (sWhereClauseDataFilter.Trim = "") AndAlso Not (sWhereClauseOrtstyp.Trim = "") Then
            If oJoin.Length > 0 Then
                oJoin.Append(" AND (" & sWhereClauseDataFilter & " OR " & sWhereClauseOrtstyp & ")")
            Else
                oJoin.Append(" WHERE (" & sWhereClauseDataFilter & " OR " & sWhereClauseOrtstyp & ")")
            End If
        ElseIf Not (sWhereClauseDataFilter.Trim = "") Then
            If oJoin.Length > 0 Then
                oJoin.Append(" AND (" & sWhereClauseDataFilter & ")")
            Else
                oJoin.Append(" WHERE (" & sWhereClauseDataFilter & ")")
            End If
        ElseIf Not (sWhereClauseOrtstyp.Trim = "") Then
            If oJoin.Length > 0 Then
                oJoin.Append(" AND (" & sWhereClauseOrtstyp & ")")
            Else
                oJoin.Append(" WHERE (" & sWhereClauseOrtstyp & ")")
            End If
        End If

        ' The caller's clause is always appended last. Continuing the example with "Jahr>2000",
        ' the result is " WHERE ((NOT ISNULL(tblDaten.ID_Qualitaet,0) IN (1,3))) AND (Jahr>2000)
        ' ".
        If Not (WhereClause.Trim = "") Then
            If oJoin.Length > 0 Then
                oJoin.Append(" AND (" & WhereClause & ") ")
            Else
                oJoin.Append(" WHERE (" & WhereClause & ") ")
            End If
        End If

        sWhereClauseVoll = oJoin.ToString

        Return sWhereClauseVoll

    End Function
    ''' <summary>
    ''' A slimmer version of the feature query. The inner SELECT returns only the ID, coordinate,
    ''' raster, species and tolerance columns, and the outer query adds only the three species name
    ''' columns. Filtering, the TOP placement and the WHERE stripping are the same as in
    ''' GetDataQuery_WFS. Exceptions yield an empty string.
    ''' </summary>
    Public Function GetDataQuery_WMS_Map(WhereClause As String,
                                         MaxRecords As Integer,
                                         Exclude_Quality_NoValue As Boolean,
                                         Exclude_Quality_False As Boolean,
                                         Exclude_SensitiveSpecies As Boolean,
                                         Exclude_Verwendung As Boolean,
                                         ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender,
                                         IDsSensitiveSpecies As String) As String

        Dim oSQL As New StringBuilder
        Dim sWhereClauseEx As String = ""

        Try

            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(WhereClause, "")
            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(WhereClause, True)
            IDsSensitiveSpecies = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(IDsSensitiveSpecies, False)

            'Erzeugen der Where Clause:

            sWhereClauseEx = GetDataQuery_WhereClause(WhereClause, "", "", "", "",
                                                      eJoinMode.Oder, True,
                                                      Exclude_Quality_NoValue, Exclude_Quality_False, Exclude_SensitiveSpecies, Exclude_Verwendung,
                                                      ID_Bundesland,
                                                      IDsSensitiveSpecies)

            ' Strips the leading WHERE from the built clause in the same way as GetDataQuery_WFS,
            ' so it can follow " AND ".
            If sWhereClauseEx.ToUpper.Trim.StartsWith("WHERE") Then sWhereClauseEx = sWhereClauseEx.Trim.Substring(5)

            oSQL.Append("SELECT A.*,")
            oSQL.Append("tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, tblArten.Autor AS Autor ")

            oSQL.Append("FROM (")

            oSQL.Append("SELECT ")
            If MaxRecords > 0 Then oSQL.Append("TOP " & MaxRecords & " ")
            oSQL.Append("tblDaten.ID_Daten, tblDaten.GUID_Daten, tblDaten.ID_Toleranz, tblDaten.ID_Herausgabegenauigkeit, ")
            oSQL.Append("tblDaten.xWGS84, tblDaten.yWGS84, tblDaten.ID_Art, tblDaten.MTB, tblDaten.Raster, tblDaten.LAEACellCode, tblDaten.LAEARaster, ")
            ' These columns are the ones UpdateDatasetCoords needs to coarsen each point's
            ' coordinates after the query has been filled into a DataSet.
            oSQL.Append("tblArtendetails.Wert_Long AS ID_Herausgabe, '' AS ToleranzInfo, tblDaten.ID_Toleranz AS ID_Toleranz_Soll ")
            oSQL.Append("FROM tblDaten ")
            oSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
            oSQL.Append("LEFT OUTER JOIN tblArtendetails ON tblDaten.ID_Art=tblArtendetails.ID_Art AND tblArtendetails.ID_Referenz=86 AND tblArtendetails.ID_Bundesland=" & CInt(ID_Bundesland) & " ")
            oSQL.Append("WHERE NOT tblDaten.xWGS84 IS NULL AND NOT tblDaten.yWGS84 IS NULL AND tblDaten.xWGS84 BETWEEN -180 AND 180 AND tblDaten.yWGS84 BETWEEN -90 AND 90")

            If Not (sWhereClauseEx.Trim = "") Then
                'Konkreter Filter:
                oSQL.Append(" AND " & sWhereClauseEx)
            End If

            oSQL.Append(") A ")

            oSQL.Append("LEFT OUTER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")

            Return oSQL.ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Same filtering as GetDataQuery_WFS_Orte, but it returns name, number and synonyms instead of
    ''' the descriptive place columns. Exceptions yield an empty string.
    ''' </summary>
    Public Function GetDataQuery_WMS_Map_Orte(WhereClause As String,
                                              ID_Geometrietype As eMapServiceLayerGeometrieType,
                                              ID_Ortstyp As Integer,
                                              MaxRecords As Integer) As String

        Dim oSQL As New StringBuilder

        Try

            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(WhereClause, "")
            WhereClause = NORNERIO.Standard.Components.clsGlobalFunctions.CheckTextForDataBase(WhereClause, True)

            oSQL.Append("SELECT ")
            If MaxRecords > 0 Then oSQL.Append("TOP " & MaxRecords & " ")
            oSQL.Append("tblGeometrie.ID_Ort, tblGeometrie.GUID_Ort, ")
            oSQL.Append("tblGeometrie.xWGS84, tblGeometrie.yWGS84, tblGeometrie.WKB, ")
            oSQL.Append("tblGeometrie.Ortsbezeichnung, tblGeometrie.Nummer, tblGeometrie.Synonyme ")
            oSQL.Append("FROM tblGeometrie ")
            oSQL.Append("WHERE NOT tblGeometrie.Flag_Deleted=1 ")
            oSQL.Append("AND ISNULL(tblGeometrie.Geometrietyp,0)=" & CInt(ID_Geometrietype) & " ")
            If ID_Ortstyp > 0 Then oSQL.Append("AND tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & ID_Ortstyp & ") ")
            If Not (WhereClause.Trim = "") Then oSQL.Append(" AND (" & WhereClause & ")")

            Return oSQL.ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Works on table 0 of the DataSet in place. For each row it derives a target tolerance from
    ''' the row's own tolerance, the species' release accuracy and the map's tolerance, and stores
    ''' it in ID_Toleranz_Soll. Rows with a target above 1 have their coordinates replaced by a
    ''' grid-cell centre, and the raster strings and info tag are written back. oDistinctInfos
    ''' receives each distinct info tag found.
    ''' </summary>
    Public Sub UpdateDatasetCoords(ByRef oDataset As DataSet,
                                   UseToleranz As Boolean, UseHerausgabe As Boolean,
                                   ByRef oDistinctInfos As List(Of String),
                                   Optional ID_RasterSystem As eRasterType = eRasterType.TK25,
                                   Optional ID_Toleranz_Map As Integer = 0)

        'Aktualisierung der Koordinaten des Datensatzes nach Toleranz:
        'Neues Feld zu dem Dataset "TolernazInfo":

        Dim ID_Genauigkeit As Integer = 0
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim sToleranzInfo As String = ""
        Dim LAEARaster As String = ""
        Dim Raster As String = ""
        Dim ID_Toleranz_Source As Integer = 0
        Dim ID_Toleranz_Target As Integer = 0
        Dim MTB As Integer = 0
        Dim LAEACellCode As Integer = 0

        ' The list is created if the caller passed Nothing and is always cleared, so it reflects
        ' only this call.
        If oDistinctInfos Is Nothing Then oDistinctInfos = New List(Of String)
        oDistinctInfos.Clear()

        'Spalte anlegen (Falls nicht vorhanden):
        If Not (oDataset.Tables(0).Columns.Contains("ToleranzInfo")) Then
            ' Both columns are added when missing, so the writes in the loop below never hit an
            ' absent column.
            oDataset.Tables(0).Columns.Add("ToleranzInfo", Type.GetType("System.String"))
        End If

        'Spalte anlegen (Falls nicht vorhanden):
        If Not (oDataset.Tables(0).Columns.Contains("ID_Toleranz_Soll")) Then
            oDataset.Tables(0).Columns.Add("ID_Toleranz_Soll", Type.GetType("System.Int32"))
        End If

        ' Release accuracy is switched off unless both of its source columns exist; the tolerance
        ' source is checked the same way below.
        If UseHerausgabe = True Then
            If Not (oDataset.Tables(0).Columns.Contains("ID_Herausgabegenauigkeit")) Then UseHerausgabe = False
            If Not (oDataset.Tables(0).Columns.Contains("ID_Herausgabe")) Then UseHerausgabe = False
        End If

        If UseToleranz Then
            If Not (oDataset.Tables(0).Columns.Contains("ID_Toleranz")) Then UseToleranz = False
        End If

        ' Without both coordinate columns there is nothing to move. The method returns after
        ' adding the two columns but before touching any row.
        If Not (oDataset.Tables(0).Columns.Contains("xWGS84")) Then Exit Sub
        If Not (oDataset.Tables(0).Columns.Contains("yWGS84")) Then Exit Sub

        For Each row As DataRow In oDataset.Tables(0).Rows

            If oDataset.Tables(0).Columns.Contains("Raster") Then Raster = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Raster"), "")
            If oDataset.Tables(0).Columns.Contains("LAEARaster") Then LAEARaster = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("LAEARaster"), "")

            sToleranzInfo = ""
            ID_Genauigkeit = 0
            ' 1 is the neutral tolerance. It is used when tolerance is disabled and substituted
            ' for a NULL ID_Toleranz.
            ID_Toleranz_Source = 1
            If UseToleranz = True Then ID_Toleranz_Source = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("ID_Toleranz"), 1)

            'Genauigkeit Punktdaten holen:
            If UseHerausgabe = True Then

                'Toleranzwerte:
                ID_Genauigkeit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("ID_Herausgabegenauigkeit"), 0)

                ' The fallback is used only when the row has no explicit release accuracy. Codes
                ' outside 378..382 leave it at 0.
                If ID_Genauigkeit = 0 Then
                    Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("ID_Herausgabe"), 0)
                        'Referenzliste:
                        Case 378 : ID_Genauigkeit = 6 '20 % 
                        Case 379 : ID_Genauigkeit = 5 '10 % (nur für Rasterabfragen, hier aber nicht anwendbar.)
                        Case 380 : ID_Genauigkeit = 4 '5 %
                        Case 381 : ID_Genauigkeit = 1 '1 %
                        Case 382 : ID_Genauigkeit = 8 '50 %
                    End Select
                End If

            End If

            'Toleranz bestimmen:
            ID_Toleranz_Target = ID_Toleranz_Source

            ' The target starts as the larger of row tolerance and release accuracy. Example:
            ' ID_Toleranz 2 with ID_Herausgabe 378 gives accuracy 6, so the target is 6.
            If ID_Genauigkeit > ID_Toleranz_Source Then ID_Toleranz_Target = ID_Genauigkeit

            ' A coarser map tolerance raises the target; map 8 on a target of 6 gives 8. A finer
            ' but positive map tolerance sets it to -1 instead; map 4 on a target of 6 gives -1. A
            ' map value of 0 leaves the target unchanged.
            If ID_Toleranz_Map > ID_Toleranz_Target Then
                ID_Toleranz_Target = ID_Toleranz_Map
            ElseIf ID_Toleranz_Map < ID_Toleranz_Target Then
                If ID_Toleranz_Map > 0 Then
                    ID_Toleranz_Target = -1
                    'Leer: Karte soll nicht angezeigt werden
                End If
            End If

            ' Stored for every row, including -1 and 1, so callers can tell suppressed rows from
            ' unchanged ones.
            row("ID_Toleranz_Soll") = ID_Toleranz_Target

            ' Only targets 2 and above coarsen the point. Rows at 1 or -1 keep their coordinates,
            ' raster strings and empty ToleranzInfo.
            If ID_Toleranz_Target > 1 Then

                xWGS84 = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(row("xWGS84"))
                yWGS84 = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(row("yWGS84"))
                MTB = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToInteger(row("MTB"))
                LAEACellCode = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(row("LAEACellCode"))

                If oDataset.Tables(0).Columns.Contains("Raster") Then Raster = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Raster"), "")
                If oDataset.Tables(0).Columns.Contains("LAEARaster") Then LAEARaster = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("LAEARaster"), "")

                'F-Core:
                GetDataFromToleranz(xWGS84, yWGS84, MTB, LAEACellCode, ID_Toleranz_Target, sToleranzInfo, Raster, LAEARaster, ID_RasterSystem)

                ' GetDataFromToleranz changed these ByRef values. On success they hold the WGS84
                ' centre of the chosen cell.
                row("xWGS84") = xWGS84
                row("yWGS84") = yWGS84

                'Toleranzinfo:
                row("ToleranzInfo") = sToleranzInfo

                If oDataset.Tables(0).Columns.Contains("Raster") Then
                    row("Raster") = Raster
                End If

                If oDataset.Tables(0).Columns.Contains("LAEARaster") Then
                    row("LAEARaster") = LAEARaster
                End If

                ' The tag is collected once per distinct trimmed value, for example "[Q]" for
                ' target 6.
                If Not (sToleranzInfo.Trim = "") Then
                    If Not (oDistinctInfos.Contains(sToleranzInfo.Trim)) Then oDistinctInfos.Add(sToleranzInfo.Trim)
                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' Moves a point to the centre of the grid cell matching ID_ToleranzSoll. The cell comes from
    ''' the TK25 sheet number (MTB) or the LAEA10 cell code, with the sub-cell depth taken from the
    ''' tolerance. It returns the new WGS84 centre, the truncated raster strings and a short tag in
    ''' sInfo. It returns early with everything unchanged except an empty sInfo when the grid number
    ''' for the chosen system is 0.
    ''' </summary>
    Public Sub GetDataFromToleranz(ByRef xWGS84 As Double,
                                   ByRef yWGS84 As Double,
                                   MTB As Integer,
                                   LAEACellCode As Integer,
                                   ID_ToleranzSoll As Integer,
                                   ByRef sInfo As String,
                                   ByRef Raster As String,
                                   ByRef LAEARaster As String,
                                   ID_RasterSystem As eRasterType)

        Dim ID_Raster As Integer
        Dim oItem As NORNERIO.Standard.GIS.clsRasterItem = Nothing
        Dim oCenter As NetTopologySuite.Geometries.Coordinate = Nothing

        sInfo = ""

        ' This guard uses only the number matching ID_RasterSystem. The lookups below that compute
        ' a missing number are therefore reached only when it is non-zero.
        Select Case ID_RasterSystem

            Case eRasterType.LAEA10
                If LAEACellCode = 0 Then Return

            Case Else
                If MTB = 0 Then Return

        End Select

        ' Maps tolerance to sub-cell depth. 8 and 9 mean the whole sheet (depth 0); 6 and 7 mean
        ' depth 1; and so on down to 2, which means depth 5. Any other value gives -1, which
        ' leaves the coordinates alone.
        Select Case ID_ToleranzSoll
            Case 8, 9 : ID_Raster = 0 : sInfo = "[M]"  'MTB
            Case 6, 7 : ID_Raster = 1 : sInfo = "[Q]"  'MTBQ
            Case 5 : ID_Raster = 2 : sInfo = "[Q4]"  'MTBQA
            Case 4 : ID_Raster = 3 : sInfo = "[Q16]"  '500 m
            Case 3 : ID_Raster = 4 : sInfo = "[Q64]"  '250 m
            Case 2 : ID_Raster = 5 : sInfo = "[Q256]"  '100 m
            Case Else : ID_Raster = -1
        End Select

        ' Depth 1 to 5 locates a sub-cell inside the sheet, either by computing the raster string
        ' from the point or by shortening the stored one.
        If ID_Raster > 0 Then

            Select Case ID_RasterSystem

                Case eRasterType.LAEA10

                    'Projektion WGS84 des Punktes:
                    Dim xLAEA As Double = xWGS84
                    Dim yLAEA As Double = yWGS84
                    If LAEACellCode = 0 OrElse LAEARaster.Trim = "" Then
                        ProjectPoint(xLAEA, yLAEA, 4326, 3035)
                    End If

                    If LAEACellCode = 0 Then
                        LAEACellCode = NORNERIO.Standard.GIS.clsRasterFunctions.GetLAEA10Num(xLAEA, yLAEA)
                    End If

                    If LAEACellCode > 0 Then
                        oItem = GetLAEA10(LAEACellCode)
                    End If

                    'Rasterwert ermitteln:
                    If Not (oItem Is Nothing) Then

                        'Toleranzinfo-Teileigenft:
                        If LAEARaster.Trim = "" Then
                            ' The raster string is derived from the projected point within the
                            ' cell extent, with ID_Raster giving its depth.
                            LAEARaster = NORNERIO.Standard.GIS.clsRasterFunctions.GetRasterValue(xLAEA, yLAEA, oItem.oExtent, ID_Raster)
                        Else
                            ' A stored string longer than the depth is cut. Example: a 5-character
                            ' value with ID_Raster 3 keeps its first 3 characters, one per level.
                            If LAEARaster.Length > ID_Raster Then LAEARaster = LAEARaster.Substring(0, ID_Raster)
                        End If

                        'Rastercenter projizieren auf WGS84:
                        oCenter = oItem.GetRasterCenter(LAEARaster, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)

                    End If

                Case Else

                    'Projektion WGS84 des Punktes:
                    If MTB = 0 OrElse Raster.Trim = "" Then
                        ' Here the caller's own variables are projected in place from EPSG 4326 to
                        ' 4258 before the sheet number and raster string are computed from them.
                        ProjectPoint(xWGS84, yWGS84, 4326, 4258)

                        If MTB = 0 Then
                            MTB = NORNERIO.Standard.GIS.clsRasterFunctions.GetTK25Num(xWGS84, yWGS84)
                        End If
                    End If

                    If MTB > 0 Then
                        oItem = GetTK25(MTB)
                    End If

                    'Rasterwert ermitteln:
                    If Not (oItem Is Nothing) Then

                        'Toleranzinfo-Teileigenft:
                        If Raster.Trim = "" Then
                            Raster = NORNERIO.Standard.GIS.clsRasterFunctions.GetRasterValue(xWGS84, yWGS84, oItem.oExtent, ID_Raster)
                        Else
                            If Raster.Length > ID_Raster Then Raster = Raster.Substring(0, ID_Raster)
                        End If

                        'Rastercenter projizieren auf WGS84:
                        oCenter = oItem.GetRasterCenter(Raster, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)

                    End If

            End Select

        ElseIf ID_Raster = 0 Then

            ' Depth 0 uses the centre of the whole sheet or cell, hence GetRasterCenter(0, ...).
            Select Case ID_RasterSystem

                Case eRasterType.LAEA10

                    'Projektion WGS84 des Punktes:
                    If LAEACellCode = 0 Then
                        ProjectPoint(xWGS84, yWGS84, 4326, 3035)
                        LAEACellCode = NORNERIO.Standard.GIS.clsRasterFunctions.GetLAEA10Num(xWGS84, yWGS84)
                    End If

                    If LAEACellCode > 0 Then
                        oItem = GetLAEA10(LAEACellCode)
                    End If

                    'Rastercenter projizieren auf WGS84:
                    If Not (oItem Is Nothing) Then
                        oCenter = oItem.GetRasterCenter(0, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
                    End If

                Case Else
                    'Projektion WGS84 des Punktes:
                    If MTB = 0 Then
                        ProjectPoint(xWGS84, yWGS84, 4326, 3035)
                        MTB = NORNERIO.Standard.GIS.clsRasterFunctions.GetTK25Num(xWGS84, yWGS84)
                    End If

                    If MTB > 0 Then
                        oItem = GetTK25(MTB)
                    End If

                    'Rastercenter projizieren auf WGS84:
                    If Not (oItem Is Nothing) Then
                        oCenter = oItem.GetRasterCenter(0, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
                    End If

            End Select

            ' At sheet level no sub-cell string applies, so both raster strings are cleared.
            Raster = ""
            LAEARaster = ""

        End If

        ' Applies the depth cut to both strings again for depths 0 to 5. For -1 they are returned
        ' as passed in.
        If Not (ID_Raster = -1) Then
            If Raster.Length > ID_Raster Then Raster = Raster.Substring(0, ID_Raster)
            If LAEARaster.Length > ID_Raster Then LAEARaster = LAEARaster.Substring(0, ID_Raster)
        End If

        'Zentroid:
        If Not (oCenter Is Nothing) Then

            ' Coordinates change only when a cell centre was found. Otherwise they keep whatever
            ' value the steps above left in them.
            xWGS84 = oCenter.X
            yWGS84 = oCenter.Y

        End If

    End Sub
    ''' <summary>
    ''' Thin wrapper over the projection helper. x is easting and y is northing; both are
    ''' overwritten with the projected values, and the helper's Boolean result is passed through.
    ''' </summary>
    Public Function ProjectPoint(ByRef x As Double, ByRef y As Double, EPSGSource As Integer, EPSGTarget As Integer) As Boolean
        'X = RECHTSWERT!
        'Y = HOCHWERT!
        Return _Proj.ProjectPoint(x, y, EPSGSource, EPSGTarget)
    End Function
    ''' <summary>
    ''' Builds a raster item for one LAEA10 cell from its extent, or returns Nothing when the extent
    ''' lookup returns Nothing.
    ''' </summary>
    Public Function GetLAEA10(LAEA10 As Long) As NORNERIO.Standard.GIS.clsRasterItem
        Dim oItem As NORNERIO.Standard.GIS.clsRasterItem = Nothing
        Dim oExtent As DotSpatial.Data.Extent

        oExtent = NORNERIO.Standard.GIS.clsRasterFunctions.GetLAEA10Extent(LAEA10)

        If oExtent Is Nothing Then Return Nothing

        'Rasteritem erzeugen:
        oItem = New NORNERIO.Standard.GIS.clsRasterItem
        With oItem
            ' Corners run clockwise from top-left: 1 is (MinX,MaxY), 2 is (MaxX,MaxY), 3 is
            ' (MaxX,MinY) and 4 is (MinX,MinY).
            .X1 = oExtent.MinX : .X2 = oExtent.MaxX
            .X3 = oExtent.MaxX : .X4 = oExtent.MinX
            .Y1 = oExtent.MaxY : .Y2 = oExtent.MaxY
            .Y3 = oExtent.MinY : .Y4 = oExtent.MinY
            .PROJ4 = NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_LAEA
            .CheckRaster()
        End With

        Return oItem

    End Function
    ''' <summary>
    ''' Builds a raster item for one TK25 sheet, with the same corner order as GetLAEA10 and the
    ''' TK25 projection string.
    ''' </summary>
    Public Function GetTK25(TK25 As Integer) As NORNERIO.Standard.GIS.clsRasterItem
        Dim oItem As NORNERIO.Standard.GIS.clsRasterItem = Nothing
        Dim oExtent As DotSpatial.Data.Extent

        ' Sheet numbers outside 100..9999 are rejected before any extent lookup. For example, 50
        ' returns Nothing.
        If TK25 < 100 Or TK25 > 9999 Then Return Nothing

        oExtent = NORNERIO.Standard.GIS.clsRasterFunctions.GetTK25Extent(TK25)

        If oExtent Is Nothing Then Return Nothing

        'Rasteritem erzeugen:
        oItem = New NORNERIO.Standard.GIS.clsRasterItem
        With oItem
            .X1 = oExtent.MinX : .X2 = oExtent.MaxX
            .X3 = oExtent.MaxX : .X4 = oExtent.MinX
            .Y1 = oExtent.MaxY : .Y2 = oExtent.MaxY
            .Y3 = oExtent.MinY : .Y4 = oExtent.MinY
            .PROJ4 = NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_TK25
            .CheckRaster()
        End With

        Return oItem

    End Function
End Class
