' Turns WFS GetFeature requests into GML feature collections built from SQL queries. GetWFSFeature
' picks the first requested layer and dispatches by its layer type; the places-and-areas path
' filters rows by the layer's configured WGS84 extent plus any request and layer WHERE clauses,
' trims the columns, and writes one gml:featureMember per row with its geometry reprojected to the
' requested EPSG code. AddChildNote recursively turns an OGC filter XML tree into SQL text in a
' shared StringBuilder. It uses FormatFilterLiteral to write each value as a number or a quoted
' string, depending on the matched column's data type.
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Text
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Xml
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports Newtonsoft.Json

Partial Public Class clsMapService

#Region " MapServer - Funktionen - Offest "
#End Region

#Region " MapServer - Funktionen - WFS Feature (WFS - GetFeature)"

	''' <summary>
	''' Writes one parenthesized group for ChildNode's children, joined by AND or OR according to
	''' nVerkettung, and recurses into nested ogc:And/ogc:Or. Property names are checked against
	''' oColumns. Example: an ogc:And holding PropertyIsEqualTo(ID, 5) and PropertyIsLike(Name,
	''' 'A%'), with ID an Int32 column, yields "(ID=5 AND Name LIKE 'A%')".
	''' </summary>
	Private Sub AddChildNote(ChildNode As XmlNode,
							 nVerkettung As eVerkettung,
							 ByRef oSB As System.Text.StringBuilder,
							 oManager As XmlNamespaceManager,
							 ByRef oColumns As DataColumnCollection,
							 ByVal ID_LayerType As eMapServiceLayerType)

		' sOperator and sPropertyName are not reset per child, so a later child without its own
		' PropertyName, or a bare ogc:Literal child, reuses the previous comparison's column and
		' operator.
		Dim sWhere As String = ""
		Dim sOperator As String = ""
		Dim sPropertyName As String = ""
		Dim sLiteral As String = ""
		Dim sLiteralXML As String = ""

		Dim sWhere_BBox As New StringBuilder
		Dim sBBox_srsName As String = ""
		Dim sBBox_Box As String = ""
		Dim aBBox_Box As String()
		Dim aBBox_Box_Coords As String()
		Dim ogc_bbox_xMin1 As Double = 0
		Dim ogc_bbox_yMin1 As Double = 0
		Dim ogc_bbox_xMax2 As Double = 0
		Dim ogc_bbox_yMax2 As Double = 0
		Dim nKoordSys As Integer = 0

		oSB.Append("(")
		' nStart is the position just after the opening parenthesis; a connector is only written
		' once something has already been written inside this group.
		Dim nStart As Integer = oSB.Length

		For iChild As Integer = 0 To ChildNode.ChildNodes.Count - 1
			' nBefore and nAfterConnector let a child that produced no SQL remove its own dangling
			' AND/OR again.
			Dim nBefore As Integer = oSB.Length
			If oSB.Length > nStart Then
				Select Case nVerkettung
					Case eVerkettung.eAnd
						oSB.Append(" AND ")
					Case eVerkettung.eOr
						oSB.Append(" OR ")
				End Select
			End If
			Dim nAfterConnector As Integer = oSB.Length

			sWhere = ""
			sLiteral = ""

			' When the child has no PropertyName, the value from the previous child stays in
			' effect.
			If ChildNode.ChildNodes(iChild).SelectSingleNode("ogc:PropertyName", oManager) IsNot Nothing Then
				sPropertyName = ChildNode.ChildNodes(iChild).SelectSingleNode("ogc:PropertyName", oManager).InnerText
			End If

			' Without an ogc:Literal child, the child's own inner XML becomes the literal, unless
			' it holds an ogc:Literal tag deeper down (checked case-insensitively). A bare
			' ogc:Literal element therefore yields its text this way.
			If ChildNode.ChildNodes(iChild).SelectSingleNode("ogc:Literal", oManager) IsNot Nothing Then
				sLiteral = ChildNode.ChildNodes(iChild).SelectSingleNode("ogc:Literal", oManager).InnerText
			Else
				sLiteralXML = ""
				sLiteralXML = ChildNode.ChildNodes(iChild).InnerXml
				If Not sLiteralXML.Trim = "" Then
					If Not sLiteralXML.ToLower.Contains("ogc:Literal".ToLower) Then
						sLiteral = sLiteralXML
					End If
				End If
			End If


			' Anführungszeichen bei Text
			Dim oFilterColumn As DataColumn = Nothing
			' Trimmed, case-insensitive match; the first matching column wins and supplies both
			' the exact name and the data type for formatting.
			For Each col As DataColumn In oColumns
				If col.ColumnName.Trim.ToLower = sPropertyName.Trim.ToLower Then
					oFilterColumn = col
					Exit For
				End If
			Next

			' Only a name found in oColumns is written into SQL; otherwise the name becomes empty,
			' and the literal is quoted as text because no column type is known.
			If oFilterColumn IsNot Nothing Then
				sPropertyName = oFilterColumn.ColumnName
			Else
				sPropertyName = ""
			End If

			' Formatted before the element type is examined, so every case below uses the already
			' quoted or normalized value.
			sLiteral = FormatFilterLiteral(sLiteral, oFilterColumn)


			' The element name is compared including its prefix, so only elements written with the
			' literal prefix "ogc:" are recognized.
			Select Case ChildNode.ChildNodes(iChild).Name.Trim.ToLower
				Case "ogc:And".ToLower
					AddChildNote(ChildNode.ChildNodes(iChild), eVerkettung.eAnd, oSB, oManager, oColumns, ID_LayerType)

				Case "ogc:Or".ToLower
					AddChildNote(ChildNode.ChildNodes(iChild), eVerkettung.eOr, oSB, oManager, oColumns, ID_LayerType)

				Case "ogc:BBOX".ToLower
					'        <BBOX>
					'	<PropertyName>the_geom</PropertyName>
					'	<gml:Box srsName="EPSG:4326">
					'		<gml:coordinates>490287.5,1132037.5 490312.5,1132052.5</gml:coordinates>
					'	</gml:Box>
					'</BBOX>

					sBBox_srsName = ""
					' Reset so that values from an earlier BBOX child in the same group cannot
					' carry over.
					sBBox_Box = ""
					nKoordSys = 0
					ogc_bbox_xMin1 = 0
					ogc_bbox_yMin1 = 0
					ogc_bbox_xMax2 = 0
					ogc_bbox_yMax2 = 0

					If ChildNode.ChildNodes(iChild).SelectSingleNode("gml:Box", oManager) IsNot Nothing Then
						' srsName is read as an attribute without namespace on gml:Box.
						Dim oSrsName As XmlNode = ChildNode.ChildNodes(iChild).SelectSingleNode("gml:Box", oManager).Attributes.GetNamedItem("srsName", "")
						If oSrsName IsNot Nothing Then
							sBBox_srsName = oSrsName.InnerText
						End If
						If ChildNode.ChildNodes(iChild).SelectSingleNode("gml:Box/gml:coordinates", oManager) IsNot Nothing Then
							sBBox_Box = ChildNode.ChildNodes(iChild).SelectSingleNode("gml:Box/gml:coordinates", oManager).InnerText
						End If
					End If

					' Only the plain "EPSG:nnnn" form gives a code; for example
					' "urn:ogc:def:crs:EPSG::4326" becomes "urn:ogc:def:crs::4326", is not
					' numeric, and leaves nKoordSys at 0.
					If Not sBBox_srsName.Trim = "" Then
						sBBox_srsName = sBBox_srsName.Replace("EPSG:", "")
						If IsNumeric(sBBox_srsName.Trim) Then
							nKoordSys = CInt(sBBox_srsName.Trim)
						End If
					End If
					' Only the listed codes are accepted; any other code becomes 0, which
					' suppresses the BBOX condition below.
					Select Case nKoordSys
						Case 3857, 4326
						Case 25832, 25833
						Case 31466, 31467, 31468, 31469
						Case Else
							nKoordSys = 0
					End Select

					' Expects exactly two "x,y" tuples separated by a single space; for
					' "490287.5,1132037.5 490312.5,1132052.5" this gives xMin 490287.5, yMin
					' 1132037.5, xMax 490312.5, yMax 1132052.5. Dots are turned into commas before
					' CDbl_DE parses them.
					If Not sBBox_Box.Trim = "" Then
						aBBox_Box = sBBox_Box.Trim.Split(" "c)
						If aBBox_Box.Length = 2 Then
							aBBox_Box_Coords = aBBox_Box(0).Trim.Split(","c)
							If aBBox_Box_Coords.Length = 2 Then
								ogc_bbox_xMin1 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(aBBox_Box_Coords(0).Trim.Replace(".", ","))
								ogc_bbox_yMin1 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(aBBox_Box_Coords(1).Trim.Replace(".", ","))
							End If

							aBBox_Box_Coords = aBBox_Box(1).Trim.Split(","c)
							If aBBox_Box_Coords.Length = 2 Then
								ogc_bbox_xMax2 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(aBBox_Box_Coords(0).Trim.Replace(".", ","))
								ogc_bbox_yMax2 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(aBBox_Box_Coords(1).Trim.Replace(".", ","))
							End If
						End If
					End If

					' Needs an accepted code and at least one nonzero corner value. Both corners
					' are handed to ProjectPoint with source nKoordSys and target 4326, and the
					' same variables are then written into SQL against WGS84 columns.
					If nKoordSys > 0 And (ogc_bbox_xMin1 <> 0 Or ogc_bbox_yMin1 <> 0 Or ogc_bbox_xMax2 <> 0 Or ogc_bbox_yMax2 <> 0) Then
						_Proj.ProjectPoint(ogc_bbox_xMin1, ogc_bbox_yMin1, nKoordSys, 4326)
						_Proj.ProjectPoint(ogc_bbox_xMax2, ogc_bbox_yMax2, nKoordSys, 4326)

						' Places and areas carry their own row bounding box
						' (xMin/yMin/xMax/yMaxBBox), so the test ORs eight overlap cases: a row
						' corner inside the query box, an edge crossing it, or the row box
						' enclosing it. Example: row box x 10..20, y 10..20 against query x
						' 12..14, y 0..30 matches only the clause with yMaxBBox between 0 and 30
						' and xMinBBox <= 12 and xMaxBBox >= 14. Numbers are rendered with
						' ToString, and commas are then changed to dots for SQL.
						Select Case ID_LayerType
							Case eMapServiceLayerType.OrteUndGebiete
								' BBox prüfung muss anders geprüft werden
								sWhere_BBox.Clear()
								sWhere_BBox.Append("(")
								sWhere_BBox.Append("(xMinBBox BETWEEN " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_xMax2.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(xMaxBBox BETWEEN " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_xMax2.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(xMaxBBox BETWEEN " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_xMax2.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(xMinBBox BETWEEN " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_xMax2.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(xMinBBox >= " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND xMinBBox <= " & ogc_bbox_xMax2.ToString.Replace(",", ".") & " AND yMinBBox <= " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND yMaxBBox >= " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(xMaxBBox >= " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND xMaxBBox <= " & ogc_bbox_xMax2.ToString.Replace(",", ".") & " AND yMinBBox <= " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND yMaxBBox >= " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(yMaxBBox >= " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND yMaxBBox <= " & ogc_bbox_yMax2.ToString.Replace(",", ".") & " AND xMinBBox <= " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND xMaxBBox >= " & ogc_bbox_xMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(yMinBBox >= " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND yMinBBox <= " & ogc_bbox_yMax2.ToString.Replace(",", ".") & " AND xMinBBox <= " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND xMaxBBox >= " & ogc_bbox_xMax2.ToString.Replace(",", ".") & ") OR ")
								sWhere_BBox.Append("(xMinBBox <= " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND xMaxBBox >= " & ogc_bbox_xMax2.ToString.Replace(",", ".") & " AND yMinBBox <= " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND yMaxBBox >= " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ")")
								sWhere_BBox.Append(")")

								sWhere = sWhere_BBox.ToString

							Case Else
								' Other layer types are tested as points: xWGS84 and yWGS84 must
								' both lie within the box.
								sWhere = "(xWGS84 BETWEEN " & ogc_bbox_xMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_xMax2.ToString.Replace(",", ".") & ") AND " &
										 "(yWGS84 BETWEEN " & ogc_bbox_yMin1.ToString.Replace(",", ".") & " AND " & ogc_bbox_yMax2.ToString.Replace(",", ".") & ")"
						End Select

					End If
				' Each comparison also stores its operator prefix in sOperator, for a following
				' ogc:Literal sibling.
				Case "ogc:PropertyIsEqualTo".ToLower
					sWhere = sPropertyName & "=" & sLiteral
					sOperator = sPropertyName & "="

				Case "ogc:PropertyIsNotEqualTo".ToLower
					sWhere = sPropertyName & "<>" & sLiteral
					sOperator = sPropertyName & "<>"

				Case "ogc:PropertyIsLessThan".ToLower
					sWhere = sPropertyName & "<" & sLiteral
					sOperator = sPropertyName & "<"

				Case "ogc:PropertyIsGreaterThan".ToLower
					sWhere = sPropertyName & ">" & sLiteral
					sOperator = sPropertyName & ">"

				Case "ogc:PropertyIsLessThanOrEqualTo".ToLower
					sWhere = sPropertyName & "<=" & sLiteral
					sOperator = sPropertyName & "<="

				Case "ogc:PropertyIsGreaterThanOrEqualTo".ToLower
					sWhere = sPropertyName & ">=" & sLiteral
					sOperator = sPropertyName & ">="

				' The quoted literal is used as it is, so its wildcard characters must already
				' suit SQL LIKE; the element's attributes are not read.
				Case "ogc:PropertyIsLike".ToLower
					sWhere = sPropertyName & " LIKE " & sLiteral
					sOperator = sPropertyName & " LIKE "

				Case "ogc:PropertyIsNull".ToLower
					sWhere = sPropertyName & " IS NULL"
					sOperator = sPropertyName & "="

				Case "ogc:PropertyIsNil".ToLower
					sWhere = sPropertyName & " IS NULL"
					sOperator = sPropertyName & " IS NULL"

				Case "ogc:PropertyIsBetween".ToLower
					' With both boundary elements present, each is formatted against the same
					' column; otherwise the single literal follows BETWEEN directly.
					Dim oLower As XmlNode = ChildNode.ChildNodes(iChild).SelectSingleNode("ogc:LowerBoundary", oManager)
					Dim oUpper As XmlNode = ChildNode.ChildNodes(iChild).SelectSingleNode("ogc:UpperBoundary", oManager)
					If oLower IsNot Nothing AndAlso oUpper IsNot Nothing Then
						sWhere = sPropertyName & " BETWEEN " & FormatFilterLiteral(oLower.InnerText, oFilterColumn) & " AND " & FormatFilterLiteral(oUpper.InnerText, oFilterColumn)
					Else
						sWhere = sPropertyName & " BETWEEN " & sLiteral
					End If
					sOperator = sPropertyName & " BETWEEN "

				Case "ogc:Literal".ToLower
					' Completes the last stored operator with this literal, e.g. after
					' PropertyIsGreaterThan on an Int32 column Age, a Literal 18 gives "Age>18".
					sWhere = sOperator & sLiteral
			End Select

			' A nested And/Or has already written into oSB, so oSB is longer than nAfterConnector
			' and nothing is removed. A child that wrote nothing cuts oSB back to nBefore,
			' dropping its connector; for example "(a=1 AND " returns to "(a=1".
			If Not sWhere.Trim = "" Then
				oSB.Append(sWhere)
			ElseIf oSB.Length = nAfterConnector Then
				oSB.Length = nBefore
			End If

		Next

		' The group is always closed, even if no child contributed, which leaves "()".
		oSB.Append(")")
	End Sub

	''' <summary>
	''' Numeric column types get a culture-independent round-trip number, e.g. " 12.50 " on an Int32
	''' column becomes 12.5. Anything else, including NaN, Infinity, unparseable text or an unknown
	''' column, is wrapped in single quotes with embedded quotes doubled, e.g. l'eau becomes
	''' 'l''eau'.
	''' </summary>
	Private Shared Function FormatFilterLiteral(sLiteral As String, oColumn As DataColumn) As String
		Dim dValue As Double
		If oColumn IsNot Nothing Then
			Select Case oColumn.DataType.Name.Trim.ToLower
				Case "byte", "sbyte", "int16", "int32", "int64", "uint16", "uint32", "uint64", "decimal", "double", "single"
					If Double.TryParse(sLiteral.Trim, NumberStyles.Float, CultureInfo.InvariantCulture, dValue) AndAlso Not Double.IsNaN(dValue) AndAlso Not Double.IsInfinity(dValue) Then
						Return dValue.ToString("R", CultureInfo.InvariantCulture)
					End If
			End Select
		End If
		Return "'" & sLiteral.Replace("'", "''") & "'"
	End Function

	''' <summary>
	''' Only the first GUID in GUID_Layers is used. An unknown layer or an unhandled layer type
	''' returns an XmlDocument without a root element.
	''' </summary>
	Private Function GetWFSFeature(oData As clsMapRequestData, oConfigMapServer As clsConfigMapServer) As XmlDocument

		If Not oConfigMapServer.ContainsMapServiceLayer(oData.GUID_Layers(0)) Then
			Return New XmlDocument
		End If

		Dim oLayer As clsConfigMapServerLayer = oConfigMapServer.GetMapServiceLayer(oData.GUID_Layers(0))
		Select Case oLayer.ID_LayerType
			Case eMapServiceLayerType.Beobachtungen
				Return GetWFSFeature_Beobachtungen(oData, oLayer)
			Case eMapServiceLayerType.OrteUndGebiete
				Return GetWFSFeature_Orte(oData, oLayer)
			Case Else
				Return New XmlDocument
		End Select
	End Function

	''' <summary>
	''' Builds a GML FeatureCollection of places and areas. Rows are selected by the layer's extent,
	''' the point or WKB geometry is converted to the requested EPSG code, and the remaining columns
	''' are written as ms: child elements.
	''' </summary>
	Private Function GetWFSFeature_Orte(oData As clsMapRequestData, oLayer As clsConfigMapServerLayer) As XmlDocument
		Dim CR As New XmlDocument
		Dim oSBBBox As New System.Text.StringBuilder
		Dim sbQuery As String = ""
		Dim Geometrie As NetTopologySuite.Geometries.Geometry = Nothing
		Dim namespace_gml As String = "http://www.opengis.net/gml"
		Dim namespace_ms As String = "http://mapserver.gis.umn.edu/mapserver"
		Dim oTab As DataSet
		Dim oElement As XmlElement
		Dim oSubElement As XmlElement
		Dim oSubElement2 As XmlElement
		Dim oAttribut As XmlAttribute
		Dim oRoot As XmlElement
		Dim dX As Double = 0
		Dim dY As Double = 0
		Dim MinX As Double = 0
		Dim MinY As Double = 0
		Dim MaxX As Double = 0
		Dim MaxY As Double = 0
		Dim bbXMin As Double = 0
		Dim bbYMin As Double = 0
		Dim bbXMax As Double = 0
		Dim bbYMax As Double = 0


		' The query box comes from the layer's configured WGS84 extent, not from the request.
		bbXMin = oLayer.xMinWGS84
		bbYMin = oLayer.yMinWGS84
		bbXMax = oLayer.xMaxWGS84
		bbYMax = oLayer.yMaxWGS84


		' Where-Klausel aufbauen
		' SQL-Statement 
		oSBBBox.Clear()
		' Same eight-case bounding-box overlap test as in AddChildNote, here against the layer
		' extent.
		oSBBBox.Append("(")
		oSBBBox.Append("(xMinBBox BETWEEN " & bbXMin.ToString.Replace(",", ".") & " AND " & bbXMax.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & bbYMin.ToString.Replace(",", ".") & " AND " & bbYMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(xMaxBBox BETWEEN " & bbXMin.ToString.Replace(",", ".") & " AND " & bbXMax.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & bbYMin.ToString.Replace(",", ".") & " AND " & bbYMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(xMaxBBox BETWEEN " & bbXMin.ToString.Replace(",", ".") & " AND " & bbXMax.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & bbYMin.ToString.Replace(",", ".") & " AND " & bbYMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(xMinBBox BETWEEN " & bbXMin.ToString.Replace(",", ".") & " AND " & bbXMax.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & bbYMin.ToString.Replace(",", ".") & " AND " & bbYMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(xMinBBox >= " & bbXMin.ToString.Replace(",", ".") & " AND xMinBBox <= " & bbXMax.ToString.Replace(",", ".") & " AND yMinBBox <= " & bbYMin.ToString.Replace(",", ".") & " AND yMaxBBox >= " & bbYMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(xMaxBBox >= " & bbXMin.ToString.Replace(",", ".") & " AND xMaxBBox <= " & bbXMax.ToString.Replace(",", ".") & " AND yMinBBox <= " & bbYMin.ToString.Replace(",", ".") & " AND yMaxBBox >= " & bbYMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(yMaxBBox >= " & bbYMin.ToString.Replace(",", ".") & " AND yMaxBBox <= " & bbYMax.ToString.Replace(",", ".") & " AND xMinBBox <= " & bbXMin.ToString.Replace(",", ".") & " AND xMaxBBox >= " & bbXMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(yMinBBox >= " & bbYMin.ToString.Replace(",", ".") & " AND yMinBBox <= " & bbYMax.ToString.Replace(",", ".") & " AND xMinBBox <= " & bbXMin.ToString.Replace(",", ".") & " AND xMaxBBox >= " & bbXMax.ToString.Replace(",", ".") & ") OR ")
		oSBBBox.Append("(xMinBBox <= " & bbXMin.ToString.Replace(",", ".") & " AND xMaxBBox >= " & bbXMax.ToString.Replace(",", ".") & " AND yMinBBox <= " & bbYMin.ToString.Replace(",", ".") & " AND yMaxBBox >= " & bbYMax.ToString.Replace(",", ".") & ")")
		oSBBBox.Append(")")

		' The extra clauses are each wrapped in parentheses so their own OR terms cannot bind with
		' the box test.
		If Not oData.WhereClause.Trim = "" Then
			oSBBBox.Append(" AND (" & oData.WhereClause.Trim & ")")
		End If

		If Not oLayer.WhereClause.Trim = "" Then
			oSBBBox.Append(" AND (" & oLayer.WhereClause.Trim & ")")
		End If

		' The final SQL also depends on the layer's geometry type and place type and on the
		' requested feature count.
		sbQuery = _FuncMapServer.GetDataQuery_WFS_Orte(oSBBBox.ToString, oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oData.FeatureCountFeatures)

		oTab = _Acc.GetDataSet(oLayer.Connection, sbQuery, 0, False, Nothing, True, 0)

		' The root and its namespace declarations are created before the result check, so an empty
		' result still returns a valid empty FeatureCollection.
		oRoot = CR.CreateNode(XmlNodeType.Element, "FeatureCollection", "")
		oRoot.SetAttribute("xmlns", "http://www.intergraph.com/geomedia/gml")
		oRoot.SetAttribute("xmlns:ms", "http://mapserver.gis.umn.edu/mapserver")
		oRoot.SetAttribute("xmlns:ogc", "http://www.opengis.net/ogc")
		oRoot.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
		oRoot.SetAttribute("xmlns:gml", "http://www.opengis.net/gml")
		oRoot.SetAttribute("version", "1.0.0")
		CR.AppendChild(oRoot)

		' Keine Daten gefunden
		If oTab Is Nothing Then
			Return CR
		ElseIf oTab.Tables(0).Rows.Count = 0 Then
			Return CR
		End If

		' Adds to the counter on oData rather than replacing it, so several calls with the same
		' request object accumulate.
		oData.ResultOrte += oTab.Tables(0).Rows.Count

		' Spalten entfernen, welche in den Standard- und optionalen Feldern nicht vorhanden sind?
		For iCol As Integer = oTab.Tables(0).Columns.Count - 1 To 0 Step -1
			Select Case oTab.Tables(0).Columns(iCol).ColumnName.Trim.ToLower
				Case "xWGS84".ToLower, "yWGS84".ToLower, "WKB".ToLower
					Continue For
			End Select

			If oLayer.DefaultFields_Orte_Contains(oTab.Tables(0).Columns(iCol).ColumnName) Then
				Continue For
			End If

			If oLayer.OptionalFields_Orte_Contains(oTab.Tables(0).Columns(iCol).ColumnName) Then
				Continue For
			End If

			oTab.Tables(0).Columns.Remove(oTab.Tables(0).Columns(iCol))
		Next

		For Each dRow As DataRow In oTab.Tables(0).Rows
			' Geometrie aus der Datenbank auslesen oder Geometrie erstellen
			Geometrie = Nothing

			' Geometrie aus der Datenbank auslesen
			If Not NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dRow.Item("WKB"), "").ToString.Trim = "" Then
				' Stored WKB geometry takes precedence; NZ turns a database null into an empty
				' string, so such rows skip straight to the point fallback.
				Geometrie = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(dRow.Item("WKB"), Byte()))
			End If

			' Prüfung der Geometrie
			If Geometrie Is Nothing Then
				' Fallback point from the WGS84 columns, rounded to 5 decimals; a point at exactly
				' 0,0 counts as missing, and the row is then left out of the output.
				dX = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dRow.Item("xWGS84"), 0))
				dY = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dRow.Item("yWGS84"), 0))

				dX = System.Math.Round(dX, 5)
				dY = System.Math.Round(dY, 5)

				If dX <> 0 Or dY <> 0 Then
					Geometrie = Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(dX, dY))
				End If
			End If
			If Geometrie Is Nothing Then
				Continue For
			End If

			' Geometrie in das richtige WGS-System umwandeln
			If Not oData.EPSG = 4326 Then
				' Geometries are held in EPSG 4326 at this point and are only reprojected when
				' another code was requested.
				_Proj.ProjectGeometry(Geometrie, 4326, oData.EPSG)
			End If

			' GML erstellen
			If Geometrie.EnvelopeInternal.MinX < MinX Or MinX = 0 Then MinX = Geometrie.EnvelopeInternal.MinX
			If Geometrie.EnvelopeInternal.MinY < MinY Or MinY = 0 Then MinY = Geometrie.EnvelopeInternal.MinY
			If Geometrie.EnvelopeInternal.MaxX > MaxX Or MaxX = 0 Then MaxX = Geometrie.EnvelopeInternal.MaxX
			If Geometrie.EnvelopeInternal.MaxY > MaxY Or MaxY = 0 Then MaxY = Geometrie.EnvelopeInternal.MaxY

			' Element für den Typ erstelen
			oElement = CR.CreateNode(XmlNodeType.Element, "gml", "featureMember", namespace_gml)
			oRoot.AppendChild(oElement)

			oSubElement = CR.CreateNode(XmlNodeType.Element, "ms", oLayer.Name.Trim, namespace_ms)
			oSubElement.SetAttribute("gml:id", "")
			oElement.AppendChild(oSubElement)

			oSubElement2 = CR.CreateNode(XmlNodeType.Element, "ms", "msGeometry", namespace_ms)
			oSubElement.AppendChild(oSubElement2)

			' GML welches schon ein eigenes Wurzelelemente hat, unbedingt so behandeln
			Select Case Geometrie.OgcGeometryType
				Case NetTopologySuite.Geometries.OgcGeometryType.Point
					' Points are written directly as gml:pos with dot decimals; single polygons
					' are wrapped in a MultiPolygon so they have the same structure as
					' multipolygons.
					oSubElement2.InnerXml = "<gml:Point><gml:pos>" & Geometrie.Coordinates(0).X.ToString.Trim.Replace(",", ".") & " " & Geometrie.Coordinates(0).Y.ToString.Trim.Replace(",", ".") & "</gml:pos></gml:Point>"

				Case NetTopologySuite.Geometries.OgcGeometryType.Polygon
					oSubElement2.InnerXml = "<gml:MultiPolygon><gml:polygonMember>" & _FuncMapServer.GeometryToGML(Geometrie) & "</gml:polygonMember></gml:MultiPolygon>"

				Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
					oSubElement2.InnerXml = _FuncMapServer.GeometryToGML(Geometrie)

				Case Else
					oSubElement2.InnerXml = _FuncMapServer.GeometryToGML(Geometrie)
			End Select

			' EPSG-Code entsprechend setzen
			oAttribut = CR.CreateAttribute("srsName")
			oAttribut.Value = "EPSG:" & oData.EPSG
			oSubElement2.FirstChild.Attributes.SetNamedItem(oAttribut)

			'dann jeden der gefundenen Datensätze anhand der IDs als msEvent ins XML einfügen
			'Datensatz als msEvent eintragen
			For Each oColumn As DataColumn In dRow.Table.Columns
				' Geometrie nicht einfügen
				If oColumn.ColumnName.Trim.ToUpper = "WKB" Then Continue For

				' Spalte nicht abfüllen, wenn der Inhalt leer ist
				If dRow.Item(oColumn.ColumnName).ToString.Trim = "" Then Continue For

				' Spalten die nicht an Clients übergeben werden sollen, werden weggelassen
				If IsExcludeColumnOnWFS(oColumn.ColumnName.ToString.Trim) Then Continue For

				' msGeometry's variable is reused for each attribute element; every column that is
				' not skipped above becomes an ms:<column name> element under the feature.
				oSubElement2 = CR.CreateNode(XmlNodeType.Element, "ms", oColumn.ColumnName.Trim, namespace_ms)

				' Decimal and single values have commas changed to dots; GUIDs are written through
				' FormatGUID_Std; every other type uses its plain string form.
				Select Case oColumn.DataType.Name.Trim.ToLower
					Case "decimal", "single"
						oSubElement2.InnerText = dRow.Item(oColumn.ColumnName).ToString.Trim.Replace(",", ".")
					Case "guid"
						oSubElement2.InnerText = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(dRow.Item(oColumn.ColumnName).ToString.Trim)
					Case Else
						oSubElement2.InnerText = dRow.Item(oColumn.ColumnName).ToString.Trim
				End Select

				oSubElement.AppendChild(oSubElement2)
			Next
		Next


		' Returns the collection with one featureMember for each row that yielded a geometry.
		Return CR
	End Function
#End Region


#Region " MapServer - Funktionen - WAD (WFS - GetFeature)"
#End Region

End Class
