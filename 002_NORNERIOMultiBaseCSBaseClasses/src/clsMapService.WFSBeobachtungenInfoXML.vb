' Turns database query results into XML for map-service requests: a GML feature collection of
' observation points for WFS, and WMS feature info for observation or place/area layers. Each
' query-based function builds a filter, hands it to _FuncMapServer to produce the SQL, loads a
' DataSet through _Acc and appends the XML root before checking the result, so an empty or failed
' query still returns a document with its root. Columns not listed in the layer's default or
' optional fields are removed before each remaining non-blank value becomes one element. Row
' counts are added to counters on oData, so calls across several layers accumulate into the same
' totals. Decimal separators are switched between comma and dot because numbers pass through
' culture-dependent strings.
Option Explicit On

Imports DotSpatial.Symbology
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsAppFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports DotSpatial.Data
Imports System.Text
Imports NetTopologySuite.Geometries

Partial Public Class clsMapService


    ''' <summary>
    ''' Builds a GML FeatureCollection for an observations layer. It filters by the layer's WGS84
    ''' box plus the request and layer clauses, and relabels rows in the special species ID ranges.
    ''' It then drops unconfigured columns and writes each row as a point in the requested EPSG with
    ''' its attribute values.
    ''' </summary>
    Private Function GetWFSFeature_Beobachtungen(oData As clsMapRequestData, oLayer As clsConfigMapServerLayer) As Xml.XmlDocument
        Dim xDoc As Xml.XmlDocument
        Dim sb As New StringBuilder
        Dim sWhere As String = ""
        Dim gmlns As String = "http://www.opengis.net/gml"
        Dim msns As String = "http://mapserver.gis.umn.edu/mapserver"
        Dim oDS As DataSet
        Dim eRasterType As clsEnums.eRasterType
        Dim xElmFeatureMember As Xml.XmlElement
        Dim xElmLayer As Xml.XmlElement
        Dim xElmGeometry As Xml.XmlElement
        Dim xElmGeometryType As Xml.XmlElement
        Dim xElmPos As Xml.XmlElement
        Dim xE As Xml.XmlElement
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        ' These four form a running extent of the returned points, and 0 acts as the not-yet-set
        ' marker in the comparisons further down; the xMinWGS84 group holds the layer's configured
        ' box instead.
        Dim xWGS84Min As Double = 0
        Dim yWGS84Min As Double = 0
        Dim xWGS84Max As Double = 0
        Dim yWGS84Max As Double = 0
        Dim xMinWGS84 As Double = 0
        Dim yMinWGS84 As Double = 0
        Dim xMaxWGS84 As Double = 0
        Dim yMaxWGS84 As Double = 0
        '

        xDoc = New Xml.XmlDocument

        ' The query box comes from the layer configuration, not from the request.
        xMinWGS84 = oLayer.xMinWGS84
        yMinWGS84 = oLayer.yMinWGS84
        xMaxWGS84 = oLayer.xMaxWGS84
        yMaxWGS84 = oLayer.yMaxWGS84

        '
        sb.Append("((xWGS84 BETWEEN " & xMinWGS84.ToString.Replace(",", ".") & " AND " & xMaxWGS84.ToString.Replace(",", ".") & ") AND (yWGS84 BETWEEN " & yMinWGS84.ToString.Replace(",", ".") & " AND " & yMaxWGS84.ToString.Replace(",", ".") & "))")
        ' The box bounds above are written with dots because ToString may produce a comma. Each
        ' extra clause is trimmed, parenthesised and ANDed, and blank ones are skipped so no
        ' dangling AND appears. Example: box 6..15 / 47..55 plus request clause ID_Art=5 gives
        ' ((xWGS84 BETWEEN 6 AND 15) AND (yWGS84 BETWEEN 47 AND 55)) AND (ID_Art=5).
        If Not oData.WhereClause.Trim = "" Then
            sb.Append(" AND (" & oData.WhereClause.Trim & ")")
        End If
        If Not oLayer.WhereClause.Trim = "" Then
            sb.Append(" AND (" & oLayer.WhereClause.Trim & ")")
        End If

        ' GetDataQuery_WFS turns the combined filter, the feature limit, the layer's exclusion
        ' flags, the state ID, the sensitive species IDs and the connection into the full query
        ' string run next.
        sWhere = _FuncMapServer.GetDataQuery_WFS(sb.ToString, oData.FeatureCountFeatures, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection)


        oDS = _Acc.GetDataSet(oLayer.Connection, sWhere, 0)
        ' The root is appended before the result check, so the early returns below still yield a
        ' FeatureCollection root with its namespace declarations.
        xE = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "FeatureCollection", ""), Xml.XmlElement)
        xE.SetAttribute("xmlns", "http://www.intergraph.com/geomedia/gml")
        xE.SetAttribute("xmlns:ms", "http://mapserver.gis.umn.edu/mapserver")
        xE.SetAttribute("xmlns:ogc", "http://www.opengis.net/ogc")
        xE.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        xE.SetAttribute("xmlns:gml", "http://www.opengis.net/gml")
        xE.SetAttribute("version", "1.0.0")
        xDoc.AppendChild(xE)

        ' A DataSet that exists is assumed to have at least one table, since Tables(0) is read
        ' directly.
        If oDS Is Nothing Then
            Return xDoc
        Else
            If oDS.Tables(0).Rows.Count = 0 Then
                Return xDoc
            End If
        End If

        ' When Flag_UseHerausgabe is set, UpdateDatasetCoords adjusts the coordinates using a
        ' raster type picked from the requested EPSG. For example, 3035 selects LAEA10, and any
        ' other code, such as 4326, selects TK25.
        If oLayer.Flag_UseHerausgabe = True Then

            Select Case oData.EPSG

                Case 3035

                    eRasterType = clsEnums.eRasterType.LAEA10

                Case Else

                    eRasterType = clsEnums.eRasterType.TK25

            End Select

            _FuncMapServer.UpdateDatasetCoords(oDS, False, oLayer.Flag_UseHerausgabe, New List(Of String), eRasterType)

        End If

        ' The count is taken before any per-row processing, so it covers every returned row.
        oData.ResultBeobachtungen += oDS.Tables(0).Rows.Count

        For Each r As DataRow In oDS.Tables(0).Rows
            ' ID_Art is an Object, so the range tests below are late-bound. The ranges are
            ' disjoint: 10000001-10000010, 10000011-10000020 and 9999991-10000000. Any other ID
            ' keeps its database names.
            Dim ID_Art As Object = NZ(NZ(r("ID_Art"), 0), "")

            If ID_Art >= 10000001 AndAlso
               ID_Art <= 10000010 Then
                'EinNachweis!
                r("Art_Deutsch") = "Kein Nachweis: " & NZ(r("Negativnachweis_Art_Deutsch"), "").ToString.Trim
                ' The author column gets the same prefix as the name columns.
                r("Art_Wissenschaftlich") = "Negativnachweis: " & NZ(r("Negativnachweis_Art_Wissenschaftlich"), "").ToString.Trim

                r("Autor") = "Negativnachweis: " & NZ(r("Negativnachweis_Autor"), "").ToString.Trim

                ' sb still holds the WHERE clause from above, so it must be cleared before the
                ' label is built. The label is the scientific name, then the author if non-blank,
                ' then " / " and the German name when that name is non-blank and differs. Example:
                ' scientific Bufo bufo, blank author, German Erdkröte gives "Bufo bufo /
                ' Erdkröte".
                sb.Clear()

                sb.Append(NZ(r("Negativnachweis_Art_Wissenschaftlich"), ""))

                If NZ(r("Negativnachweis_Autor"), "").ToString.Trim <> "" Then
                    sb.Append(" " & NZ(r("Negativnachweis_Autor"), ""))
                End If

                ' The trimmed German name is compared with the untrimmed scientific name, so
                ' trailing spaces in the scientific name make the two count as different.
                If NZ(r("Negativnachweis_Art_Deutsch"), "").ToString.Trim <> NZ(r("Negativnachweis_Art_Wissenschaftlich"), "") And
                   NZ(r("Negativnachweis_Art_Deutsch"), "").ToString.Trim <> "" Then
                    sb.Append(" / " & NZ(r("Negativnachweis_Art_Deutsch"), ""))
                End If

                r("Negativnachweis") = sb.ToString

            ElseIf ID_Art >= 10000011 AndAlso
               ID_Art <= 10000020 Then
                'NichtKartierteArt!

                r("Art_Deutsch") = "Nicht kartierte Art: " & NZ(r("NichtKartiert_Art_Deutsch"), "").ToString.Trim
                ' This branch repeats the prefix and label scheme of the negative-record branch
                ' using the NichtKartiert_ columns and fills Nicht_kartierte_Art.
                r("Art_Wissenschaftlich") = "Nicht kartierte Art: " & NZ(r("NichtKartiert_Art_Wissenschaftlich"), "").ToString.Trim

                r("Autor") = "Nicht kartierte Art: " & NZ(r("NichtKartiert_Autor"), "").ToString.Trim

                sb.Clear()

                sb.Append(NZ(r("NichtKartiert_Art_Wissenschaftlich"), ""))

                If NZ(r("NichtKartiert_Autor"), "").ToString.Trim <> "" Then
                    sb.Append(" " & NZ(r("NichtKartiert_Autor"), ""))
                End If

                If NZ(r("NichtKartiert_Art_Deutsch"), "").ToString.Trim <> NZ(r("NichtKartiert_Art_Wissenschaftlich"), "") And
                   NZ(r("NichtKartiert_Art_Deutsch"), "").ToString.Trim <> "" Then
                    sb.Append(" / " & NZ(r("NichtKartiert_Art_Deutsch"), ""))
                End If


                ' The label goes into its own column, while Art_Deutsch and Art_Wissenschaftlich
                ' keep the prefixed display names.
                r("Nicht_kartierte_Art") = sb.ToString

            ElseIf ID_Art >= 9999991 AndAlso
               ID_Art <= 10000000 Then
                '=========================================================================================================================================
                'Keine Nennung des Artnamens´!

                r("Art_Deutsch") = "Nicht eingepflegte Art: " & NZ(r("DummyArt"), "").ToString.Trim
                ' For placeholder IDs, both name columns show DummyArt with a prefix, the author
                ' is blanked and DummyArt also goes into Nicht_eingepflegte_Art.
                r("Art_Wissenschaftlich") = "Nicht eingepflegte Art: " & NZ(r("DummyArt"), "").ToString.Trim

                r("Autor") = ""

                r("Nicht_eingepflegte_Art") = NZ(r("DummyArt"), "").ToString.Trim

            End If

            ' Observer masking applies to every row regardless of which species branch ran.
            If oLayer.Flag_UseHideBeobachter Then
                r("Beobachter") = "- Beobachter verborgen -"
            End If

        Next


        'alle nicht abgefragten Spalten entfernen

        For i1 As Integer = oDS.Tables(0).Columns.Count - 1 To 0 Step -1

            ' The loop runs backwards so removing a column does not shift the columns not yet
            ' visited. xWGS84, yWGS84 and ToleranzInfo are always kept; the coordinates are read
            ' in the next loop.
            Select Case oDS.Tables(0).Columns(i1).ColumnName.Trim.ToLower

                Case "xWGS84".ToLower, "yWGS84".ToLower

                    Continue For

                Case "ToleranzInfo".ToLower
                    Continue For

            End Select

            ' A column survives if either list contains its untrimmed name.
            If Not oLayer.DefaultFields_Contains(oDS.Tables(0).Columns(i1).ColumnName) Then
                If Not oLayer.OptionalFields_Contains(oDS.Tables(0).Columns(i1).ColumnName) Then
                    oDS.Tables(0).Columns.Remove(oDS.Tables(0).Columns(i1))
                End If
            End If
        Next


        For Each r As DataRow In oDS.Tables(0).Rows

            ' Dots are turned into commas before CDbl_DE parses the value.
            xWGS84 = CDbl_DE(NZ(r("xWGS84"), "").ToString.Trim.Replace(".", ","))
            yWGS84 = CDbl_DE(NZ(r("yWGS84"), "").ToString.Trim.Replace(".", ","))

            ' Because 0 means unset, the first row sets all four bounds, and a later coordinate of
            ' exactly 0 resets that bound to the current value.
            If xWGS84 < xWGS84Min Or xWGS84Min = 0 Then
                xWGS84Min = xWGS84
            End If
            If yWGS84 < yWGS84Min Or yWGS84Min = 0 Then
                yWGS84Min = yWGS84
            End If

            If xWGS84 > xWGS84Max Or xWGS84Max = 0 Then
                xWGS84Max = xWGS84
            End If
            If yWGS84 > yWGS84Max Or yWGS84Max = 0 Then
                yWGS84Max = yWGS84
            End If

            ' ProjectPoint receives the coordinate variables with 4326 as source and the request
            ' EPSG as target. The pos text below is read from these same variables, and srsName
            ' names the request EPSG.
            _Proj.ProjectPoint(xWGS84, yWGS84, 4326, oData.EPSG)

            'Feature Member
            xElmFeatureMember = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "featureMember", gmlns), Xml.XmlElement)
            ' Each row becomes gml:featureMember, then ms: followed by the layer name, then
            ' ms:msGeometry, gml:Point and gml:pos.
            xDoc.DocumentElement.AppendChild(xElmFeatureMember)


            xElmLayer = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "ms", oLayer.Name.Trim, msns), Xml.XmlElement)
            ' gml:id is written as an empty attribute on every feature.
            xElmLayer.SetAttribute("gml:id", "")
            xElmFeatureMember.AppendChild(xElmLayer)

            xElmGeometry = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "ms", "msGeometry", msns), Xml.XmlElement)
            xElmLayer.AppendChild(xElmGeometry)

            xElmGeometryType = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "Point", gmlns), Xml.XmlElement)
            xElmGeometryType.SetAttribute("srsName", "EPSG:" & oData.EPSG)
            xElmGeometry.AppendChild(xElmGeometryType)

            xElmPos = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "pos", gmlns), Xml.XmlElement)
            ' pos holds "x y", separated by a space and with dot decimals.
            xElmPos.InnerText = xWGS84.ToString.Trim.Replace(",", ".") & " " & yWGS84.ToString.Trim.Replace(",", ".")
            xElmGeometryType.AppendChild(xElmPos)

            ' Blank values and columns flagged by IsExcludeColumnOnWFS produce no element. Each
            ' other column becomes an ms-namespace element named after the column.
            For Each c As DataColumn In r.Table.Columns

                If r(c.ColumnName).ToString.Trim = "" Then
                    Continue For
                End If

                If IsExcludeColumnOnWFS(c.ColumnName.ToString.Trim) Then
                    Continue For
                End If

                xE = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "ms", c.ColumnName.Trim, msns), Xml.XmlElement)

                ' Decimal and Single values get dots, Guid values go through FormatGUID_Std, and
                ' everything else is written as trimmed text.
                If c.DataType.Name.Trim.ToLower = "decimal" OrElse
                   c.DataType.Name.Trim.ToLower = "single" Then

                    xE.InnerText = r(c.ColumnName).ToString.Trim.Replace(",", ".")

                ElseIf c.DataType.Name.Trim.ToLower = "guid" Then

                    xE.InnerText = FormatGUID_Std(r(c.ColumnName).ToString.Trim)

                Else
                    xE.InnerText = r(c.ColumnName).ToString.Trim

                End If

                xElmLayer.AppendChild(xE)

            Next

        Next

        Return xDoc

    End Function

#Region "WMS"

    ''' <summary>
    ''' Dispatches on the type of the first requested layer only, so GUID_Layers needs at least one
    ''' entry. An unknown layer or any other type returns a document with no root element.
    ''' </summary>
    Private Function GetWMSFeatureInfo_XML(oData As clsMapRequestData, oConfigMapServer As clsConfigMapServer) As Xml.XmlDocument
        '
        Dim oLayer As clsConfigMapServerLayer

        If oConfigMapServer.ContainsMapServiceLayer(oData.GUID_Layers(0)) = False Then
            Return New Xml.XmlDocument
        End If

        oLayer = oConfigMapServer.GetMapServiceLayer(oData.GUID_Layers(0))

        Select Case oLayer.ID_LayerType

            Case eMapServiceLayerType.Beobachtungen

                Return GetWMSFeatureInfo_XML_Beobachtungen(oData, oLayer)

            Case eMapServiceLayerType.OrteUndGebiete

                Return GetWMSFeatureInfo_XML_Orte(oData, oLayer)

            Case Else

                Return New Xml.XmlDocument

        End Select

    End Function
    ''' <summary>
    ''' Builds feature info for a places/areas layer. It runs a DBMS-specific spatial filter and
    ''' drops rows whose geometry misses the request's query box. It then prunes columns and writes
    ''' one feature element per row, with GML geometry in WGS84 and its attribute values.
    ''' </summary>
    Private Function GetWMSFeatureInfo_XML_Orte(oData As clsMapRequestData, oLayer As clsConfigMapServerLayer) As Xml.XmlDocument

        Dim gmlns As String = "http://www.opengis.net/gml"
        Dim sWhere As String = ""
        Dim sb As New StringBuilder
        Dim g As Geometry = Nothing
        Dim geomenv As Envelope
        Dim geomextent As Geometry
        Dim sFilterFlaechenschnitt As String = ""
        Dim oDS As DataSet
        Dim xE As Xml.XmlElement
        Dim xE_Layer As Xml.XmlElement
        Dim xE_feature As Xml.XmlElement
        Dim xE_gml As Xml.XmlElement
        Dim xDoc As Xml.XmlDocument
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim sSpatialSQL_Schnitt As String = ""
        Dim sWhereFlaechenschnitt As String


        xDoc = New Xml.XmlDocument


        ' The filter text is chosen to match the connection's DBMS, and every DBMS other than
        ' PostgreSQL or Oracle uses the SQL Server variant.
        Select Case _Acc.DBMS(oLayer.Connection)

            Case eDBMS.ePostGreSQL

                sFilterFlaechenschnitt = oData.WhereClauseOrte_PostGreSQL

            Case eDBMS.eOracle

                sFilterFlaechenschnitt = oData.WhereClauseOrte_Oracle

            Case Else

                sFilterFlaechenschnitt = oData.WhereClauseOrte_SQLServer

        End Select

        ' A layer clause, when present, is ANDed in front of the spatial filter, with each part in
        ' parentheses.
        If oLayer.WhereClause.Trim = "" Then
            sWhere = _FuncMapServer.GetDataQuery_WFS_Orte(sFilterFlaechenschnitt.Trim,
                                                          oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oData.FeatureCountQuery)
        Else
            sWhere = _FuncMapServer.GetDataQuery_WFS_Orte("(" & oLayer.WhereClause.Trim & ") AND (" & sFilterFlaechenschnitt.Trim & ")",
                                                          oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oData.FeatureCountQuery)
        End If

        ' FeatureCountQuery is passed as the limit, unlike the FeatureCountFeatures used for WFS.
        oDS = _Acc.GetDataSet(oLayer.Connection, sWhere, 0)


        ' The root is appended before the result check, so empty results still return it.
        xE = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "xml", ""), Xml.XmlElement)

        xE.SetAttribute("xmlns", "http://www.intergraph.com/geomedia/gml")
        xE.SetAttribute("xmlns:ogc", "http://www.opengis.net/ogc")
        xE.SetAttribute("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")
        xE.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        xE.SetAttribute("xmlns:gml", "http://www.opengis.net/gml")

        xDoc.AppendChild(xE)

        If oDS Is Nothing Then
            Return xDoc
        Else
            If oDS.Tables(0).Rows.Count = 0 Then
                Return xDoc
            End If
        End If

        ' The count is taken before the intersection filter, so rows removed below are still
        ' included.
        oData.ResultOrte += oDS.Tables(0).Rows.Count

        ' The request's WGS84 query extent becomes a geometry for the intersection test.
        geomenv = New Extent(oData.xMinWGS84Query, oData.yMinWGS84Query, oData.xMaxWGS84Query, oData.yMaxWGS84Query).ToEnvelope
        geomextent = Factory.ToGeometry(geomenv)

        ' The loop runs backwards because RemoveAt shifts later rows.
        For i As Integer = oDS.Tables(0).Rows.Count - 1 To 0 Step -1

            g = Nothing

            ' WKB is used when present. Otherwise a point is built from the coordinates rounded to
            ' 5 decimals, and only when at least one of them is non-zero. Example: (0, 0) gives no
            ' geometry and the row is removed, while (7.123456, 0) gives the point (7.12346, 0).
            If NZ(oDS.Tables(0).Rows(i)("WKB"), "").ToString.Trim <> "" Then

                g = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(DirectCast(oDS.Tables(0).Rows(i)("WKB"), Byte()))

            End If

            If g Is Nothing Then

                xWGS84 = CDbl_DE(NZ(oDS.Tables(0).Rows(i)("xWGS84"), 0))
                yWGS84 = CDbl_DE(NZ(oDS.Tables(0).Rows(i)("yWGS84"), 0))

                xWGS84 = Math.Round(xWGS84, 5)
                yWGS84 = Math.Round(yWGS84, 5)

                If xWGS84 <> 0 Or
                yWGS84 <> 0 Then

                    g = Factory.CreatePoint(New Coordinate(xWGS84, yWGS84))

                End If

            End If

            If g Is Nothing Then

                oDS.Tables(0).Rows.RemoveAt(i)

            Else

                ' Rows whose geometry lies outside the query box are removed.
                If g.Intersects(geomextent) = False Then
                    oDS.Tables(0).Rows.RemoveAt(i)
                Else

                End If

            End If

        Next

        'Spalten entfernen
        '=================
        For i As Integer = oDS.Tables(0).Columns.Count - 1 To 0 Step -1

            ' WKB and the coordinates are kept because the geometry is rebuilt from them when
            ' writing.
            Select Case oDS.Tables(0).Columns(i).ColumnName.Trim.ToUpper

                Case "xWGS84".ToUpper, "yWGS84".ToUpper, "WKB".ToUpper
                    Continue For

            End Select

            If Not oLayer.DefaultFields_Orte_Contains(oDS.Tables(0).Columns(i).ColumnName) Then
                If Not oLayer.OptionalFields_Orte_Contains(oDS.Tables(0).Columns(i).ColumnName) Then
                    oDS.Tables(0).Columns.Remove(oDS.Tables(0).Columns(i))
                End If
            End If

        Next

        ' Element names are the layer name plus "_layer" or "_feature", with no namespace.
        xE_Layer = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, oLayer.Name.Trim & "_layer", ""), Xml.XmlElement)
        xE.AppendChild(xE_Layer)

        xE_gml = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "name", gmlns), Xml.XmlElement)
        xE_gml.InnerText = oLayer.Title.Trim
        xE_Layer.AppendChild(xE_gml)

        For Each dr As DataRow In oDS.Tables(0).Rows

            xE_feature = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, oLayer.Name.Trim & "_feature", ""), Xml.XmlElement)
            xE_Layer.AppendChild(xE_feature)

            ' The geometry is rebuilt per row exactly as in the filter loop, so rows left at this
            ' point had one.
            g = Nothing

            If NZ(dr("WKB"), "").ToString.Trim <> "" Then

                g = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(DirectCast(dr("WKB"), Byte()))

            End If

            If g Is Nothing Then

                xWGS84 = CDbl_DE(NZ(dr("xWGS84"), 0))
                yWGS84 = CDbl_DE(NZ(dr("yWGS84"), 0))

                xWGS84 = Math.Round(xWGS84, 5)
                yWGS84 = Math.Round(yWGS84, 5)

                If xWGS84 <> 0 Or
                    yWGS84 <> 0 Then

                    g = Factory.CreatePoint(New Coordinate(xWGS84, yWGS84))

                End If

            End If

            'Geometrie erzeugen

            If g Is Nothing Then

            Else

                ' Points are written as gml:Point with gml:coordinates "x,y". Other types are
                ' written through GeometryToGML into the feature's InnerXml, and then srsName is
                ' set on its first child. Both cases declare EPSG 4326 because these coordinates
                ' are never projected.
                Select Case g.OgcGeometryType

                    Case OgcGeometryType.Point

                        xE_gml = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "Point", gmlns), Xml.XmlElement)
                        xE_gml.SetAttribute("srsName", "EPSG:4326")

                        Dim xE_gml_coords As Xml.XmlElement = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "coordinates", gmlns), Xml.XmlElement)

                        ' The comma separates x and y, so each number's own decimal comma is first
                        ' replaced by a dot.
                        xE_gml_coords.InnerXml = g.Coordinates(0).X.ToString.Trim.Replace(",", ".") & "," & g.Coordinates(0).Y.ToString.Trim.Replace(",", ".")

                        xE_gml.AppendChild(xE_gml_coords)

                        xE_feature.AppendChild(xE_gml)

                    Case Else
                        xE_feature.InnerXml = _FuncMapServer.GeometryToGML(g)

                        Dim xAttr As Xml.XmlAttribute
                        xAttr = xDoc.CreateAttribute("srsName")
                        xAttr.Value = "EPSG:4326"
                        xE_feature.FirstChild.Attributes.SetNamedItem(xAttr)

                End Select

            End If

            ' Every remaining column except WKB is written, including the coordinates, under its
            ' untrimmed column name. Blank values are skipped.
            For Each dc As DataColumn In dr.Table.Columns

                If dc.ColumnName.Trim.ToUpper = "WKB" Then
                    Continue For
                End If

                If dr(dc.ColumnName).ToString.Trim = "" Then
                    Continue For
                End If


                xE = DirectCast(xDoc.CreateNode(Xml.XmlNodeType.Element, dc.ColumnName, ""), Xml.XmlElement)
                xE.InnerText = dr(dc.ColumnName).ToString.Trim

                xE_feature.AppendChild(xE)

            Next

        Next

        Return xDoc
    End Function

#End Region

End Class
