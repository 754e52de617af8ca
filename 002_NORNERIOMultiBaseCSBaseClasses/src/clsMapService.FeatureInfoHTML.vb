' Answers map-service feature-info requests with HTML tables and reports service errors as XML. A
' dispatcher looks up the first requested layer in the server configuration and hands the request
' to a builder for either observation layers or place layers. Each builder does the same steps in
' order: it combines the layer's own filter with the request's filter, queries the layer's
' connection, adjusts or filters the rows, drops columns the layer does not list, and renders the
' rest as an HTML-encoded table. Both builders also add to hit counters on the shared request
' object.
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports NORNERIO.Standard.Components
Imports System.Web.HttpUtility
Imports System.Xml
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports NetTopologySuite.Geometries

Partial Public Class clsMapService

#Region "Funktionen für den Zugriff auf die Dienste (öffentlich, aufrufbar)"

    ''' <summary>
    ''' Matches service and request names after trimming and upper-casing, so " wms " with "GetMap"
    ''' matches. Only WMS GetMap, WMS GetFeatureInfo and WFS GetFeature return False; every other
    ''' pair, including unknown services, returns True.
    ''' </summary>
    Private Function IsAlwaysAvailable(ByVal oData As clsMapRequestData) As Boolean

        Select Case oData.Service.Trim().ToUpper
            Case "WMS"

                Select Case oData.Request.Trim().ToUpper
                    Case "GETMAP"
                        Return False
                    Case "GETFEATUREINFO"
                        Return False
                End Select

            Case "WFS"

                Select Case oData.Request.Trim().ToUpper

                    Case "GETFEATURE".ToUpper
                        Return False

                End Select

        End Select

        Return True

    End Function

    ''' <summary>
    ''' Writes an XML ServiceExceptionReport with a single ServiceException element holding the
    ''' text. Response.End then stops the request, so code after a call to this never runs.
    ''' </summary>
    Private Sub ReturnError(ByVal ErrorText As String, ByVal context As System.Web.HttpContext)

        Dim oXmlDoc As XmlDocument = New XmlDocument()
        oXmlDoc.AppendChild(oXmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))

        Dim oElemRoot As XmlElement = oXmlDoc.CreateNode(XmlNodeType.Element, "ServiceExceptionReport", "")
        oXmlDoc.AppendChild(oElemRoot)

        Dim oElemExeption As XmlElement = oXmlDoc.CreateNode(XmlNodeType.Element, "ServiceException", "")
        oElemExeption.InnerText = ErrorText
        oElemRoot.AppendChild(oElemExeption)

        ' The document is written straight into the response stream, with the declaration first
        ' and the report element as root.
        oXmlDoc.Save(context.Response.OutputStream)
        context.Response.ContentType = "application/xml"
        context.Response.End()

    End Sub

    ''' <summary>
    ''' Only the first entry of GUID_Layers is used, so the request needs at least one layer GUID.
    ''' An unknown layer, or a layer type other than the two handled, gives an empty string.
    ''' </summary>
    Private Function GetWMSFeatureInfo_HTML(ByVal oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As String

        If oConfigMapServer.ContainsMapServiceLayer(oData.GUID_Layers(0)) = False Then Return ""
        Dim oConfigMapServerLayer As clsConfigMapServerLayer = oConfigMapServer.GetMapServiceLayer(oData.GUID_Layers(0))

        Select Case oConfigMapServerLayer.ID_LayerType

            Case clsEnums.eMapServiceLayerType.Beobachtungen
                Return GetWMSFeatureInfo_HTML_Beobachtungen(oData, oConfigMapServerLayer)

            Case clsEnums.eMapServiceLayerType.OrteUndGebiete
                Return GetWMSFeatureInfo_HTML_Orte(oData, oConfigMapServerLayer)


        End Select

        Return ""

    End Function

    ''' <summary>
    ''' Builds the HTML table for a place layer. Rows come back for the request filter, and then
    ''' only rows whose geometry meets the query box are kept.
    ''' </summary>
    Private Function GetWMSFeatureInfo_HTML_Orte(ByVal oData As clsMapRequestData, ByVal oLayer As clsConfigMapServerLayer) As String

        Dim oStr As New System.Text.StringBuilder
        Dim sSQL As String

        Dim sWhereClause = ""

        Dim oGeoOrt As NetTopologySuite.Geometries.Geometry = Nothing

        ' Chooses the where clause in the SQL dialect of the layer's database. Any DBMS other than
        ' PostgreSQL or Oracle gets the SQL Server form.
        Select Case _Acc.DBMS(oLayer.Connection)
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                sWhereClause = oData.WhereClauseOrte_PostGreSQL
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                sWhereClause = oData.WhereClauseOrte_Oracle
            Case Else
                sWhereClause = oData.WhereClauseOrte_SQLServer
        End Select

        ' With a layer filter "A=1" and a request filter "B=2", the query gets "(A=1) AND (B=2)".
        ' The brackets keep an OR inside either part from binding across the AND.
        If oLayer.WhereClause.Trim = "" Then
            sSQL = _FuncMapServer.GetDataQuery_WFS_Orte(sWhereClause.Trim(), oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oData.FeatureCountQuery)
        Else
            sSQL = _FuncMapServer.GetDataQuery_WFS_Orte("(" + oLayer.WhereClause.Trim() + ") AND (" + sWhereClause.Trim() + ")", oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oData.FeatureCountQuery)
        End If

        Dim ds As DataSet = _Acc.GetDataSet(oLayer.Connection, sSQL, 0, False, Nothing, True, 0)

        ' The empty check runs before the geometry filter, so if every row is later removed, the
        ' result is still an HTML table with only its header row.
        If ds Is Nothing Then Return ""
        If ds.Tables(0).Rows.Count = 0 Then Return ""

        'Extend bilden aus der älteren Abfragebox
        Dim oAsEnvelope As NetTopologySuite.Geometries.Envelope = New Extent(oData.xMinWGS84Query, oData.yMinWGS84Query, oData.xMaxWGS84Query, oData.yMaxWGS84Query).ToEnvelope()
        ' The query box in WGS84 becomes a polygon, so each row can be tested with Intersects.
        Dim oAsGeometry As NetTopologySuite.Geometries.Geometry = Factory.ToGeometry(oAsEnvelope)

        ' Rows are walked from the last to the first, so RemoveAt does not shift the rows that
        ' still have to be visited.
        For iRow = ds.Tables(0).Rows.Count - 1 To 0 Step -1

            oGeoOrt = Nothing

            ' A non-blank WKB column takes precedence. The coordinate columns are only a fallback
            ' when no geometry could be built from it.
            If clsGlobalFunctions.NZ(ds.Tables(0).Rows(iRow)("WKB"), "").ToString().Trim() <> "" Then
                oGeoOrt = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(ds.Tables(0).Rows(iRow)("WKB"), Byte()))
            End If

            If oGeoOrt Is Nothing Then

                Dim dX_WGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(ds.Tables(0).Rows(iRow)("xWGS84"), 0))
                Dim dY_WGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(ds.Tables(0).Rows(iRow)("yWGS84"), 0))

                ' Rounding to five decimals turns 8.1234567 into 8.12346. A coordinate as small as
                ' 0.000004 becomes 0, and a pair rounding to (0, 0) counts as having no position.
                dX_WGS84 = Math.Round(dX_WGS84, 5)
                dY_WGS84 = Math.Round(dY_WGS84, 5)

                If dX_WGS84 <> 0 Or dY_WGS84 <> 0 Then

                    oGeoOrt = Factory.CreatePoint(New Coordinate(dX_WGS84, dY_WGS84))

                End If

            End If

            If oGeoOrt Is Nothing Then

                'Objekt hat keine Geometrie, wird entfernt
                ds.Tables(0).Rows.RemoveAt(iRow)

            Else

                If oGeoOrt.Intersects(oAsGeometry) = False Then

                    'Objekt ist nicht im sichtbaren Bereich vorhanden, wird entfernt
                    ds.Tables(0).Rows.RemoveAt(iRow)

                Else

                End If
            End If

        Next

        ' Keeps only columns named in the layer's default or optional place fields and removes the
        ' rest. The loop runs backwards so that removal keeps the remaining indices valid.
        For iCol As Integer = ds.Tables(0).Columns.Count - 1 To 0 Step -1

            If oLayer.DefaultFields_Orte_Contains(ds.Tables(0).Columns(iCol).ColumnName) = True Then
                Continue For
            End If

            If oLayer.OptionalFields_Orte_Contains(ds.Tables(0).Columns(iCol).ColumnName) = True Then
                Continue For
            End If

            ds.Tables(0).Columns.Remove(ds.Tables(0).Columns(iCol))

        Next iCol

        oStr.Clear()
        oStr.Append("<html>")
        oStr.Append("<head><title>Abfrage für Layer: " + oLayer.Title.Trim() + "</title></head>")
        oStr.Append("<body>")
        oStr.Append("<h1 align=""left"" style=""font-family:arial;font-size:12pt;font-weight:bold;font-style:italic"">Abfrage für Layer: " + oLayer.Title.Trim() + "</h1>")
        oStr.Append(vbNewLine)
        oStr.Append("<table border=""1"" bgcolor=""#ffffff"" bordercolor =""#99ccff"" cellpadding=""3"" cellspacing=""1"">")
        oStr.Append(vbNewLine)

        oStr.Append("<tr align=""center"" style=""font-family:arial;font-size:9pt;background-color:#cccccc;color:#000000"">")

        ' The WKB column is skipped in the header, as it is in every row below, so the columns and
        ' cells stay aligned.
        For Each oColumn As DataColumn In ds.Tables(0).Columns
            If oColumn.ColumnName.Trim().ToUpper() = "WKB" Then
                'Muss nicht ausgegeben werden, wird bereits extra behandelt. 
                Continue For
            End If
            oStr.Append("<th>" + oColumn.ColumnName.Trim().ToUpper() + "</th>")
        Next oColumn
        oStr.Append("</tr>")

        For Each oRow As DataRow In ds.Tables(0).Rows
            ' Counts each row that survives the geometry filter, adding to the total already on
            ' the request object.
            oData.ResultOrte += 1
            oStr.Append("<tr style=""font-family:arial;font-size:9pt"">")
            For Each oColumn As DataColumn In ds.Tables(0).Columns

                If oColumn.ColumnName.Trim().ToUpper() = "WKB" Then
                    'Muss nicht ausgegeben werden, wird bereits extra behandelt. 
                    Continue For
                End If

                ' Cell values are HTML-encoded and trimmed. DBNull gives an empty cell.
                oStr.Append("<td>" + HtmlEncode(oRow(oColumn.ColumnName).ToString().Trim()) + "</td>")
            Next oColumn
            oStr.Append("</tr>")
        Next oRow

        oStr.Append("</table></body></html>")

        Return oStr.ToString()

    End Function

    ''' <summary>
    ''' Builds the HTML table for an observation layer. Unlike the place builder, there is no
    ''' geometry test here, so every row the query returns is counted and shown.
    ''' </summary>
    Private Function GetWMSFeatureInfo_HTML_Beobachtungen(ByVal oData As clsMapRequestData, ByVal oLayer As clsConfigMapServerLayer) As String

        Dim oStr As New System.Text.StringBuilder
        Dim sSQL As String

        If oLayer.WhereClause.Trim = "" Then
            sSQL = _FuncMapServer.GetDataQuery_WFS(oData.WhereClause.Trim(), oData.FeatureCountQuery, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection)
        Else
            sSQL = _FuncMapServer.GetDataQuery_WFS("(" + oLayer.WhereClause.Trim + ") AND (" + oData.WhereClause.Trim() + ")", oData.FeatureCountQuery, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection)
        End If

        Dim ds As DataSet = _Acc.GetDataSet(oLayer.Connection, sSQL, 0, False, Nothing, True, 0)

        If ds Is Nothing Then Return ""
        If ds.Tables(0).Rows.Count = 0 Then Return ""

        ' With the flag set, UpdateDatasetCoords adjusts the coordinates against a raster picked
        ' from the request EPSG. 3035 gives LAEA10; 31467 and any other code give TK25 rather than
        ' an error.
        If oLayer.Flag_UseHerausgabe = True Then
            Dim eRaster As clsEnums.eRasterType
            Select Case oData.EPSG
                Case 31467
                    eRaster = clsEnums.eRasterType.TK25
                Case 3035
                    eRaster = clsEnums.eRasterType.LAEA10
                Case Else
                    eRaster = clsEnums.eRasterType.TK25
                    'Statt Fehler wird trotzdem ausgegeben

            End Select

            _FuncMapServer.UpdateDatasetCoords(ds, False, oLayer.Flag_UseHerausgabe, New List(Of String), eRaster, 0)

        End If

        ' Rows are counted before the relabelling and column pruning, which never remove rows.
        oData.ResultBeobachtungen += ds.Tables(0).Rows.Count

        For Each oRow As DataRow In ds.Tables(0).Rows

            Dim oID_Art = clsGlobalFunctions.NZ(clsGlobalFunctions.NZ(oRow("ID_Art"), 0), "")
            Dim bIsFound As Boolean = False

            ' Species IDs from 10000001 to 10000010 take the Negativnachweis columns into the
            ' species, author and Negativnachweis fields. 10000011 to 10000020 take the
            ' NichtKartiert columns, and 9999991 to 10000000 take DummyArt. Other IDs are left as
            ' they are.
            bIsFound = oID_Art >= 10000001 AndAlso oID_Art <= 10000010

            If bIsFound = True Then

                oRow("Art_Deutsch") = "Kein Nachweis: " + clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), "").ToString().Trim()
                oRow("Art_Wissenschaftlich") = "Negativnachweis: " + clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Wissenschaftlich"), "").ToString().Trim()
                oRow("Autor") = "Negativnachweis: " + clsGlobalFunctions.NZ(oRow("Negativnachweis_Autor"), "").ToString().Trim()

                ' Builds "scientific author / German". For example, "Bufo bufo", "L." and
                ' "Erdkröte" give "Bufo bufo L. / Erdkröte". The author is left out when blank,
                ' and the German name is left out when blank or equal to the scientific name.
                oStr.Clear()
                oStr.Append(clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Wissenschaftlich"), ""))
                If clsGlobalFunctions.NZ(oRow("Negativnachweis_Autor"), "").ToString().Trim() <> "" Then
                    oStr.Append(" " & clsGlobalFunctions.NZ(oRow("Negativnachweis_Autor"), ""))
                End If

                If clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), "").ToString().Trim() <> clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Wissenschaftlich"), "") And clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), "").ToString().Trim() <> "" Then
                    oStr.Append(" / " & clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), ""))
                End If

                oRow("Negativnachweis") = oStr.ToString()

            Else

                bIsFound = oID_Art >= 10000011 AndAlso oID_Art <= 10000020

                If bIsFound = True Then

                    oRow("Art_Deutsch") = "Nicht kartierte Art: " + clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), "").ToString().Trim
                    oRow("Art_Wissenschaftlich") = "Nicht kartierte Art: " + clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Wissenschaftlich"), "").ToString().Trim
                    oRow("Autor") = "Nicht kartierte Art: " + clsGlobalFunctions.NZ(oRow("NichtKartiert_Autor"), "").ToString().Trim

                    ' Same composition as above, using the NichtKartiert columns, written to
                    ' Nicht_kartierte_Art.
                    oStr.Clear()
                    oStr.Append(clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Wissenschaftlich"), ""))

                    If clsGlobalFunctions.NZ(oRow("NichtKartiert_Autor"), "").ToString().Trim() <> "" Then
                        oStr.Append(" " & clsGlobalFunctions.NZ(oRow("NichtKartiert_Autor"), ""))
                    End If

                    If clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), "").ToString().Trim() <> clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Wissenschaftlich"), "") And clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), "").ToString().Trim() <> "" Then
                        oStr.Append(" / " & clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), ""))
                    End If

                    oRow("Nicht_kartierte_Art") = oStr.ToString()

                Else

                    bIsFound = oID_Art >= 9999991 AndAlso oID_Art <= 10000000

                    If bIsFound = True Then

                        oRow("Art_Deutsch") = "Nicht eingepflegte Art: " + clsGlobalFunctions.NZ(oRow("DummyArt"), "").ToString().Trim
                        oRow("Art_Wissenschaftlich") = "Nicht eingepflegte Art: " + clsGlobalFunctions.NZ(oRow("DummyArt"), "").ToString().Trim()
                        oRow("Autor") = ""
                        oRow("Nicht_eingepflegte_Art") = clsGlobalFunctions.NZ(oRow("DummyArt"), "").ToString().Trim

                    End If

                End If

            End If

            ' Applies to every row whatever its species branch, so the observer column is masked
            ' before any column is pruned.
            If oLayer.Flag_UseHideBeobachter = True Then oRow("Beobachter") = "- Beobachter verborgen -"

        Next

        For iCol As Integer = ds.Tables(0).Columns.Count - 1 To 0 Step -1

            ' The WGS84 coordinate columns and ToleranzInfo stay in the output even when the
            ' layer's field lists omit them.
            Select Case ds.Tables(0).Columns(iCol).ColumnName.Trim().ToUpper()
                Case "xWGS84".ToUpper, "yWGS84".ToUpper
                    Continue For
                Case "ToleranzInfo".ToUpper
                    Continue For
            End Select

            If oLayer.DefaultFields_Contains(ds.Tables(0).Columns(iCol).ColumnName) = True Then
                Continue For
            End If

            If oLayer.OptionalFields_Contains(ds.Tables(0).Columns(iCol).ColumnName) = True Then
                Continue For
            End If

            ds.Tables(0).Columns.Remove(ds.Tables(0).Columns(iCol))

        Next iCol

        oStr.Clear()
        oStr.Append("<html>")
        oStr.Append("<head><title>Abfrage für Layer: " + oLayer.Title.Trim() + "</title></head>")
        oStr.Append("<body>")
        oStr.Append("<h1 align=""left"" style=""font-family:arial;font-size:12pt;font-weight:bold;font-style:italic"">Abfrage für Layer: " + oLayer.Title.Trim() + "</h1>")
        oStr.Append(vbNewLine)
        oStr.Append("<table border=""1"" bgcolor=""#ffffff"" bordercolor =""#99ccff"" cellpadding=""3"" cellspacing=""1"">")
        oStr.Append(vbNewLine)

        oStr.Append("<tr align=""center"" style=""font-family:arial;font-size:9pt;background-color:#cccccc;color:#000000"">")

        ' Unlike the place table, no column is skipped here, because only listed or always-kept
        ' columns survive the pruning above.
        For Each oColumn As DataColumn In ds.Tables(0).Columns
            oStr.Append("<th>" + oColumn.ColumnName.Trim().ToUpper() + "</th>")
        Next oColumn
        oStr.Append("</tr>")

        For Each oRow As DataRow In ds.Tables(0).Rows
            oStr.Append("<tr style=""font-family:arial;font-size:9pt"">")
            For Each oColumn As DataColumn In ds.Tables(0).Columns
                oStr.Append("<td>" + HtmlEncode(oRow(oColumn.ColumnName).ToString().Trim()) + "</td>")
            Next oColumn
            oStr.Append("</tr>")
        Next oRow

        oStr.Append("</table></body></html>")

        Return oStr.ToString()

    End Function

    ''' <summary>
    ''' Same lookup and dispatch as the HTML variant, but it hands off to the text builders. An
    ''' unknown layer or type again yields an empty string.
    ''' </summary>
    Private Function GetWMSFeatureInfo_Text(ByVal oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As String

        If oConfigMapServer.ContainsMapServiceLayer(oData.GUID_Layers(0)) = False Then Return ""
        Dim oConfigMapServerLayer As clsConfigMapServerLayer = oConfigMapServer.GetMapServiceLayer(oData.GUID_Layers(0))

        Select Case oConfigMapServerLayer.ID_LayerType

            Case clsEnums.eMapServiceLayerType.Beobachtungen
                Return GetWMSFeatureInfo_Text_Beobachtungen(oData, oConfigMapServerLayer)

            Case clsEnums.eMapServiceLayerType.OrteUndGebiete
                Return GetWMSFeatureInfo_Text_Orte(oData, oConfigMapServerLayer)

        End Select

        Return ""

    End Function

#End Region

End Class
