' Turns map-layer database rows into the plain-text feature info of a GetFeatureInfo answer, and
' turns an OGC filter into a SQL where clause. Both text builders pick a where clause and query
' the layer connection. They return an empty string when no dataset or no rows come back, add the
' remaining row count to oData.ResultBeobachtungen and drop every column the layer does not list.
' They then write one quoted, space-separated header line and one line per row, each ended by
' <br/>. GetWFSWhereClause parses oData.Filter and hands each logical node to AddChildNote, which
' writes into a shared StringBuilder.
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Windows.Forms
Imports System.Xml
Imports NORNERIO.MultiBaseCS.TableClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.eLayout
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.AK
Imports NORNERIO.Standard.GIS.AK.clsGeometryAK
Imports NORNERIO.Standard.GIS.clsFunctions_Koordinaten
Imports NORNERIO.Standard.RessourcenFiles
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports System.Web.Services

Partial Public Class clsMapService

    ''' <summary>
    ''' Lists the places and areas of a layer whose geometry meets the query box, as text.
    ''' </summary>
    Private Function GetWMSFeatureInfo_Text_Orte(ByVal oData As clsMapRequestData, ByVal oLayer As clsConfigMapServerLayer) As String
        Dim SQLString As String = ""
        Dim CurDs As DataSet
        Dim oText As New StringBuilder
        Dim SQLWhereClause As String = ""
        Dim objArea As Geometry = Nothing

        ' oData carries one place where clause per SQL dialect. Any DBMS other than PostgreSQL or
        ' Oracle gets the SQL Server form.
        Select Case _Acc.DBMS(oLayer.Connection)
            Case eDBMS.ePostGreSQL
                SQLWhereClause = oData.WhereClauseOrte_PostGreSQL
            Case eDBMS.eOracle
                SQLWhereClause = oData.WhereClauseOrte_Oracle
            Case Else
                SQLWhereClause = oData.WhereClauseOrte_SQLServer
        End Select

        If oLayer.WhereClause.Trim = "" Then
            SQLString = _FuncMapServer.GetDataQuery_WFS_Orte(SQLWhereClause.Trim, oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oData.FeatureCountQuery)
        Else
            ' The parentheses stop an OR inside either condition from binding across the AND.
            SQLString = _FuncMapServer.GetDataQuery_WFS_Orte("(" & oLayer.WhereClause.Trim & ") AND (" & SQLWhereClause.Trim & ")", oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oData.FeatureCountQuery)
        End If


        CurDs = _Acc.GetDataSet(oLayer.Connection, SQLString, 0, False, Nothing, True, 0)

        If CurDs Is Nothing Then
            Return ""
        Else
            If CurDs.Tables(0).Rows.Count = 0 Then
                Return ""
            End If
        End If

        ' The filter box is built from the query bounds in WGS84 with no margin, so a row must
        ' touch the box itself.
        Dim oEnvelopeQuery As New NetTopologySuite.Geometries.Envelope(New Coordinate(oData.xMinWGS84Query, oData.yMinWGS84Query), New Coordinate(oData.xMaxWGS84Query, oData.yMaxWGS84Query))
        Dim objQueryPolygon As NetTopologySuite.Geometries.Geometry = Factory.ToGeometry(oEnvelopeQuery)

        ' Rows are walked backward so that RemoveAt does not shift rows not yet visited. A forward
        ' walk would skip the row after each removed one.
        For n As Integer = CurDs.Tables(0).Rows.Count - 1 To 0 Step -1
            objArea = Nothing
            If NZ(CurDs.Tables(0).Rows(n).Item("WKB"), "").ToString.Trim <> "" Then objArea = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CurDs.Tables(0).Rows(n).Item("WKB"))
            If objArea Is Nothing Then
                ' With no usable WKB, a point is built from the coordinate columns. A null becomes
                ' 0, and (0, 0) counts as missing, while a zero on one axis is kept: (7.1234567,
                ' 0) becomes the point (7.12346, 0).
                Dim dblRX = CDbl_DE(NZ((CurDs.Tables(0).Rows(n).Item("xWGS84")), 0))
                Dim dblRY = CDbl_DE(NZ((CurDs.Tables(0).Rows(n).Item("yWGS84")), 0))
                dblRX = Math.Round(dblRX, 5)
                dblRY = Math.Round(dblRY, 5)
                If dblRX <> 0 Or dblRY <> 0 Then objArea = Factory.CreatePoint(New Coordinate(dblRX, dblRY))
            End If
            If objArea Is Nothing Then
                CurDs.Tables(0).Rows.RemoveAt(n)
            Else
                If objArea.Intersects(objQueryPolygon) = False Then
                    CurDs.Tables(0).Rows.RemoveAt(n)
                End If
            End If
        Next

        ' The count is taken after the spatial filter and before columns are pruned.
        oData.ResultBeobachtungen += CurDs.Tables(0).Rows.Count

        ' Columns are also walked backward, because Remove shifts the later indexes.
        For n = CurDs.Tables(0).Columns.Count - 1 To 0 Step -1
            If oLayer.DefaultFields_Orte_Contains(CurDs.Tables(0).Columns(n).ColumnName) = True Then
                Continue For
            End If
            If oLayer.OptionalFields_Orte_Contains(CurDs.Tables(0).Columns(n).ColumnName) = True Then
                Continue For
            End If
            ' A column survives only if the default or the optional field list of the layer names
            ' it.
            CurDs.Tables(0).Columns.Remove(CurDs.Tables(0).Columns(n))
        Next

        For Each objColumn As DataColumn In CurDs.Tables(0).Columns
            ' WKB is skipped in both the header and the rows, so the names and values stay in the
            ' same order.
            If objColumn.ColumnName.Trim.ToUpper = "WKB" Then
                'Skippen
            Else
                ' Header names are upper-cased and not HTML-encoded. Values are HTML-encoded.
                oText.Append(Chr(34) & objColumn.ColumnName.Trim.ToUpper & Chr(34) & " ")
            End If

        Next
        oText.Append("<br/>")

        For Each Row As DataRow In CurDs.Tables(0).Rows
            For Each objColumn As DataColumn In CurDs.Tables(0).Columns
                If objColumn.ColumnName.Trim.ToUpper = "WKB" Then
                    'Skippen
                Else
                    ' Encoding keeps characters such as & or < in the data from breaking the
                    ' surrounding markup, so "A&B" is written as "A&amp;B". A DBNull cell prints
                    ' as an empty pair of quotes. Columns NAME and ORT with one row X, Y give
                    ' "NAME" "ORT" <br/>"X" "Y" <br/>.
                    oText.Append(Chr(34) & HttpUtility.HtmlEncode(Row.Item(objColumn.ColumnName).ToString.Trim) & Chr(34) & " ")
                End If
            Next
            oText.Append("<br/>")
        Next


        Return oText.ToString
    End Function

    ''' <summary>
    ''' Lists the observation rows of a layer as text, with placeholder species rewritten and the
    ''' observer optionally hidden.
    ''' </summary>
    Private Function GetWMSFeatureInfo_Text_Beobachtungen(ByVal oData As clsMapRequestData, ByVal oLayer As clsConfigMapServerLayer) As String
        Dim SQLString As String = ""
        Dim CurDs As DataSet
        Dim oText As New StringBuilder
        If oLayer.WhereClause.Trim = "" Then
            ' This query takes the general oData.WhereClause, not one of the per-dialect place
            ' clauses.
            SQLString = _FuncMapServer.GetDataQuery_WFS(oData.WhereClause.Trim, oData.FeatureCountQuery, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection)
        Else
            SQLString = _FuncMapServer.GetDataQuery_WFS("(" & oLayer.WhereClause.Trim & ") AND (" & oData.WhereClause.Trim & ")", oData.FeatureCountQuery, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection)
        End If


        CurDs = _Acc.GetDataSet(oLayer.Connection, SQLString, 0, False, Nothing, True, 0)

        If CurDs Is Nothing Then
            Return ""
        Else
            If CurDs.Tables(0).Rows.Count = 0 Then
                Return ""
            End If
        End If


        ' EPSG 3035 selects the LAEA10 raster, and any other EPSG selects TK25. The dataset
        ' coordinates are then updated for that raster.
        If oLayer.Flag_UseHerausgabe Then
            Dim objRaster As clsEnums.eRasterType
            Select Case oData.EPSG
                Case 3035 : objRaster = clsEnums.eRasterType.LAEA10
                Case Else : objRaster = clsEnums.eRasterType.TK25
            End Select

            _FuncMapServer.UpdateDatasetCoords(CurDs, False, oLayer.Flag_UseHerausgabe, New List(Of String), objRaster, 0)
        End If

        oData.ResultBeobachtungen += CurDs.Tables(0).Rows.Count

        For Each Row As DataRow In CurDs.Tables(0).Rows
            ' The inner NZ turns a null species ID into 0, so a null ID matches none of the ranges
            ' below.
            Dim varID_Art = NZ(NZ(Row.Item("ID_Art"), 0), "")
            ' Three blocks of ten IDs are treated specially: 10000001 to 10000010, 10000011 to
            ' 10000020 and 9999991 to 10000000. Rows with any other ID keep their species columns.
            If varID_Art >= 10000001 AndAlso varID_Art <= 10000010 Then
                Row.Item("Art_Deutsch") = "Kein Nachweis: " & NZ(Row.Item("Negativnachweis_Art_Deutsch"), "").ToString.Trim
                Row.Item("Art_Wissenschaftlich") = "Negativnachweis: " & NZ(Row.Item("Negativnachweis_Art_Wissenschaftlich"), "").ToString.Trim
                Row.Item("Autor") = "Negativnachweis: " & NZ(Row.Item("Negativnachweis_Autor"), "").ToString.Trim
                ' oText serves here as a scratch buffer for one row's combined name. It is cleared
                ' again before the output is built.
                oText.Clear()
                oText.Append(NZ(Row.Item("Negativnachweis_Art_Wissenschaftlich"), ""))
                If NZ(Row.Item("Negativnachweis_Autor"), "").ToString.Trim <> "" Then oText.Append(" " & NZ(Row.Item("Negativnachweis_Autor"), ""))
                ' The German name is appended only when it is not empty and differs from the
                ' scientific one. Scientific "Aaa bbb", author "Ccc" and German "Ddd" give "Aaa
                ' bbb Ccc / Ddd".
                If NZ(Row.Item("Negativnachweis_Art_Deutsch"), "").ToString.Trim <> NZ(Row.Item("Negativnachweis_Art_Wissenschaftlich"), "") And NZ(Row.Item("Negativnachweis_Art_Deutsch"), "").ToString.Trim <> "" Then oText.Append(" / " & NZ(Row.Item("Negativnachweis_Art_Deutsch"), ""))
                Row.Item("Negativnachweis") = oText.ToString

            ElseIf varID_Art >= 10000011 AndAlso varID_Art <= 10000020 Then
                Row.Item("Art_Deutsch") = "Nicht kartierte Art: " & NZ(Row.Item("NichtKartiert_Art_Deutsch"), "").ToString.Trim
                Row.Item("Art_Wissenschaftlich") = "Nicht kartierte Art: " & NZ(Row.Item("NichtKartiert_Art_Wissenschaftlich"), "").ToString.Trim
                Row.Item("Autor") = "Nicht kartierte Art: " & NZ(Row.Item("NichtKartiert_Autor"), "").ToString.Trim
                oText.Clear()
                oText.Append(NZ(Row.Item("NichtKartiert_Art_Wissenschaftlich"), ""))
                If NZ(Row.Item("NichtKartiert_Autor"), "").ToString.Trim <> "" Then oText.Append(" " & NZ(Row.Item("NichtKartiert_Autor"), ""))
                If NZ(Row.Item("NichtKartiert_Art_Deutsch"), "").ToString.Trim <> NZ(Row.Item("NichtKartiert_Art_Wissenschaftlich"), "") And NZ(Row.Item("NichtKartiert_Art_Deutsch"), "").ToString.Trim <> "" Then oText.Append(" / " & NZ(Row.Item("NichtKartiert_Art_Deutsch"), ""))
                Row.Item("Nicht_kartierte_Art") = oText.ToString

            ElseIf varID_Art >= 9999991 AndAlso varID_Art <= 10000000 Then
                Row.Item("Art_Deutsch") = "Nicht eingepflegte Art: " & NZ(Row.Item("DummyArt"), "").ToString.Trim
                Row.Item("Art_Wissenschaftlich") = "Nicht eingepflegte Art: " & NZ(Row.Item("DummyArt"), "").ToString.Trim
                Row.Item("Autor") = ""
                Row.Item("Nicht_eingepflegte_Art") = NZ(Row.Item("DummyArt"), "").ToString.Trim

            End If

            ' This runs after the species handling, so the observer is masked on every row,
            ' placeholder or not.
            If oLayer.Flag_UseHideBeobachter Then Row.Item("Beobachter") = "- Beobachter verborgen -"

        Next
        For n = CurDs.Tables(0).Columns.Count - 1 To 0 Step -1
            Select Case CurDs.Tables(0).Columns(n).ColumnName.Trim.ToUpper
                ' The coordinate and tolerance columns are kept whatever the field lists say.
                Case "xWGS84".ToUpper, "yWGS84".ToUpper, "ToleranzInfo".ToUpper
                    Continue For
            End Select

            If oLayer.DefaultFields_Contains(CurDs.Tables(0).Columns(n).ColumnName) = True Then
                Continue For
            End If
            If oLayer.OptionalFields_Contains(CurDs.Tables(0).Columns(n).ColumnName) = True Then
                Continue For
            End If
            CurDs.Tables(0).Columns.Remove(CurDs.Tables(0).Columns(n))
        Next

        ' Without this Clear, the last scratch name from the loop above would open the output.
        oText.Clear()
        For Each objColumn As DataColumn In CurDs.Tables(0).Columns
            ' Unlike the places output, no column is skipped here: every column that was kept is
            ' printed.
            oText.Append(Chr(34) & objColumn.ColumnName.Trim.ToUpper & Chr(34) & " ")
        Next
        oText.Append("<br/>")

        For Each Row As DataRow In CurDs.Tables(0).Rows
            For Each objColumn As DataColumn In CurDs.Tables(0).Columns
                oText.Append(Chr(34) & HttpUtility.HtmlEncode(Row.Item(objColumn.ColumnName).ToString.Trim) & Chr(34) & " ")
            Next
            oText.Append("<br/>")
        Next

        Return oText.ToString
    End Function

    ''' <summary>
    ''' Builds a SQL where clause from the OGC filter XML in oData.Filter, checked against the
    ''' columns of the first requested layer.
    ''' </summary>
    Private Function GetWFSWhereClause(ByVal oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As String
        Dim oXmlDoc As XmlDocument
        Dim oXmlFrom As XmlNodeList
        Dim oText As New StringBuilder

        Dim XMLManager As Xml.XmlNamespaceManager
        Dim FilterString As String = ""

        If oData.Filter.Trim = "" Then
            Return ""
        End If

        FilterString = oData.Filter

        ' Quoted line-break joins go before bare line breaks. In the other order a
        ' quote-newline-quote would be left as two quotes.
        FilterString = FilterString.Replace("""" & vbCrLf & """", "")
        FilterString = FilterString.Replace("""" & vbLf & """", "")
        FilterString = FilterString.Replace(vbCrLf, "")
        FilterString = FilterString.Replace(vbLf, "")
        ' Only runs of one to four plain spaces between tags are removed. Longer runs and tabs
        ' stay.
        FilterString = FilterString.Replace(">    <", "><")
        FilterString = FilterString.Replace(">   <", "><")
        FilterString = FilterString.Replace(">  <", "><")
        FilterString = FilterString.Replace("> <", "><")

        ' The case-insensitive replace rewrites every spelling, such as "OGC:FILTER", as
        ' "ogc:Filter". GetElementsByTagName below matches case-sensitively.
        FilterString = Replace(FilterString, "ogc:Filter", "ogc:Filter", 1, -1, CompareMethod.Text)

        oXmlDoc = New XmlDocument
        ' With no resolver, DTDs or entities the filter refers to are not fetched.
        oXmlDoc.XmlResolver = Nothing

        ' Malformed XML throws here, and nothing in this method catches it.
        oXmlDoc.Load(New StringReader(FilterString))

        ' The ogc and gml prefixes are passed on to AddChildNote.
        XMLManager = New Xml.XmlNamespaceManager(oXmlDoc.NameTable)
        XMLManager.AddNamespace("ogc", "http://www.opengis.net/ogc")
        XMLManager.AddNamespace("gml", "http://www.opengis.net/gml")

        ' The match is on the prefixed name. A filter that binds the OGC namespace to another
        ' prefix finds no element, and the result is "".
        oXmlFrom = oXmlDoc.GetElementsByTagName("ogc:Filter")
        ' Only the first requested layer is used, and an unknown layer gives "".
        If oConfigMapServer.ContainsMapServiceLayer(oData.GUID_Layers(0)) = False Then
            Return ""
        End If
        Dim oLayerConfig As clsConfigMapServerLayer = oConfigMapServer.GetMapServiceLayer(oData.GUID_Layers(0))

        Dim dts As DataSet
        Select Case oLayerConfig.ID_LayerType
            Case clsEnums.eMapServiceLayerType.OrteUndGebiete
                ' The query has no condition and a count of 1. Only the column set of its result
                ' is used, as the allowed fields.
                dts = _Acc.GetDataSet(oLayerConfig.Connection, _FuncMapServer.GetDataQuery_WFS_Orte("", oLayerConfig.ID_GeometrieType, oLayerConfig.ID_Ortstyp, 1), 0, False, Nothing, True, 0)

            Case Else
                dts = _Acc.GetDataSet(oLayerConfig.Connection, _FuncMapServer.GetDataQuery_WFS("", 1, oLayerConfig.Flag_Exclude_Quality_NoValue, oLayerConfig.Flag_Exclude_Quality_False, oLayerConfig.Flag_Exclude_SensitiveSpecies, oLayerConfig.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayerConfig.Connection), 0, False, Nothing, True, 0)

        End Select

        If dts Is Nothing Then
            Return ""
        End If

        For n As Integer = 0 To oXmlFrom.Count - 1
            For inNote As Integer = 0 To oXmlFrom(n).ChildNodes.Count - 1
                ' Names are compared in lower case, so And and AND both match.
                Select Case oXmlFrom(n).ChildNodes(inNote).Name.Trim.ToLower
                    Case "ogc:And".ToLower
                        AddChildNote(oXmlFrom(n).ChildNodes(inNote), clsMapService.eVerkettung.eAnd, oText, XMLManager, dts.Tables(0).Columns, oLayerConfig.ID_LayerType)

                    Case "ogc:Or".ToLower
                        AddChildNote(oXmlFrom(n).ChildNodes(inNote), clsMapService.eVerkettung.eOr, oText, XMLManager, dts.Tables(0).Columns, oLayerConfig.ID_LayerType)

                    Case Else
                        ' A child that is neither And nor Or hands the whole Filter element to
                        ' AddChildNote, joined with And.
                        AddChildNote(oXmlFrom(n), clsMapService.eVerkettung.eAnd, oText, XMLManager, dts.Tables(0).Columns, oLayerConfig.ID_LayerType)

                End Select

            Next
        Next

        ' The clause is whatever AddChildNote wrote into oText. It is empty if no Filter element
        ' was found.
        Return oText.ToString
    End Function
End Class
