' Builds the two XML answers of the map service for observation and site layers: a GML-style
' feature document of observation rows, and an XML Schema describing the columns of each requested
' layer. Both read rows through the data-query builder and GetDataSet, then drop every column that
' the layer configuration does not list as a default or optional field. The feature document turns
' each remaining row into a feature element with a WGS84 point and one child element per non-empty
' value. The schema uses only the column names and types of a query result, never its rows.
' Because Option Strict is Off, comparisons on Object values such as the species ID are resolved
' at run time.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.Components

Partial Public Class clsMapService

#Region "Constructor/members"

#End Region

#Region "GetMap"

#Region "WFS GetFeatureType"

    ''' <summary>
    ''' Returns feature XML for the observation rows of one layer. The steps run in order: query,
    ''' optional coordinate update, row count, species labels, column pruning, then XML output. The
    ''' labels must be set before pruning, because the label code writes to columns that the pruning
    ''' may remove. The XML steps read xWGS84 and yWGS84, which is why the pruning always keeps
    ''' those two columns.
    ''' </summary>
    Private Function GetWMSFeatureInfo_XML_Beobachtungen(ByVal oData As clsMapRequestData, ByVal oLayer As clsConfigMapServerLayer) As System.Xml.XmlDocument

        ' Namespace URI given to every gml-prefixed node that is created below.
        Dim GML As String = "http://www.opengis.net/gml"
        Dim SQL As String = ""
        ' A single builder is reused for every row. It is cleared before each combined label is
        ' built.
        Dim cTmp As New System.Text.StringBuilder()
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim Root As System.Xml.XmlElement
        Dim Layer_Node, Feature_Node, xValue, rootParent As System.Xml.XmlElement
        Dim dTmp As System.Data.DataSet
        Dim ekTmp As clsEnums.eRasterType

        ' With no layer where clause, the request clause is passed alone.
        If (oLayer.WhereClause.Trim = "") Then
            SQL = Me._FuncMapServer.GetDataQuery_WFS(oData.WhereClause.Trim, oData.FeatureCountQuery, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection)
        Else
            ' Each clause is wrapped in parentheses so that an OR inside either one cannot bind
            ' across the AND.
            SQL = Me._FuncMapServer.GetDataQuery_WFS("(" & oLayer.WhereClause.Trim & ") AND (" & oData.WhereClause.Trim & ")", oData.FeatureCountQuery, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection)
        End If


        ' The last argument of GetDataQuery_WFS is the layer connection, so the query and the data
        ' set use the same connection.
        dTmp = Me._Acc.GetDataSet(oLayer.Connection, SQL, 0, False, Nothing, True, 0)

        'Anlegen Root-Element with Namespaces
        rootParent = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xml", "")

        ' The namespace declarations are set as plain attributes on the root. Layer and feature
        ' elements are later created with an empty namespace URI, while gml nodes carry the GML
        ' URI.
        rootParent.SetAttribute("xmlns", "http://www.intergraph.com/geomedia/gml")
        rootParent.SetAttribute("xmlns:ogc", "http://www.opengis.net/ogc")
        rootParent.SetAttribute("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")
        rootParent.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        rootParent.SetAttribute("xmlns:gml", "http://www.opengis.net/gml")

        xmlDoc.AppendChild(rootParent)

        ' On a missing or empty data set the document holds only the root element, and
        ' ResultBeobachtungen is left unchanged.
        If (dTmp Is Nothing = True) Then Return xmlDoc
        If (dTmp.Tables(0).Rows.Count = 0) Then Return xmlDoc

        ' EPSG 3035 selects the LAEA10 raster. Every other EPSG, including an unset one, selects
        ' TK25.
        If (oLayer.Flag_UseHerausgabe = True) Then
            'GEREIST-UPDATE
            Select Case oData.EPSG
                Case 3035
                    ekTmp = clsEnums.eRasterType.LAEA10
                Case Else
                    ekTmp = clsEnums.eRasterType.TK25
            End Select
            Me._FuncMapServer.UpdateDatasetCoords(dTmp, False, oLayer.Flag_UseHerausgabe, New List(Of String), ekTmp, 0)

        End If

        ' Adds to any earlier total on oData. It counts every returned row, before labelling or
        ' pruning.
        oData.ResultBeobachtungen += dTmp.Tables(0).Rows.Count

        '*******************
        'building missing rows
        '*******************
        '******************
        'Negativnachweis, Nicht kartierte Art, nicht eingepflegt
        '******************
        For Each oRow As System.Data.DataRow In dTmp.Tables(0).Rows

            ' The inner NZ turns a null ID into 0, which lies outside all three ranges below. Such
            ' a row keeps its names.
            Dim IDArt As Object = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("ID_Art"), 0), "")

            ' IDs 10000001 to 10000010 get the "Kein Nachweis:" and "Negativnachweis:" prefixes.
            ' Example: scientific name "Bufo bufo", author "L." and German name "Erdkröte" give
            ' "Bufo bufo L. / Erdkröte" in Negativnachweis.
            If (IDArt >= 10000001 AndAlso IDArt <= 10000010) Then
                oRow("Art_Deutsch") = "Kein Nachweis: " & clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), "").ToString.Trim
                oRow("Art_Wissenschaftlich") = "Negativnachweis: " & clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Wissenschaftlich"), "").ToString.Trim
                oRow("Autor") = "Negativnachweis: " & clsGlobalFunctions.NZ(oRow("Negativnachweis_Autor"), "").ToString.Trim

                cTmp.Clear()
                cTmp.Append(clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Wissenschaftlich"), ""))
                If (clsGlobalFunctions.NZ(oRow("Negativnachweis_Autor"), "").ToString.Trim <> "") Then cTmp.Append(" " & clsGlobalFunctions.NZ(oRow("Negativnachweis_Autor"), ""))
                ' The German name is appended only when it is non-empty and differs from the
                ' scientific name. So "Bufo bufo" as both names yields just "Bufo bufo" plus the
                ' author.
                If (clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), "").ToString.Trim <> (clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Wissenschaftlich"), "")) And clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), "").ToString.Trim <> "") Then cTmp.Append(" / " & clsGlobalFunctions.NZ(oRow("Negativnachweis_Art_Deutsch"), ""))

                oRow("Negativnachweis") = cTmp.ToString

            ElseIf (IDArt >= 10000011 AndAlso IDArt <= 10000020) Then
                ' IDs 10000011 to 10000020 follow the same pattern with the NichtKartiert columns,
                ' and the result goes into Nicht_kartierte_Art.
                oRow("Art_Deutsch") = "Nicht kartierte Art: " & clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), "").ToString.Trim
                oRow("Art_Wissenschaftlich") = "Nicht kartierte Art: " & clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Wissenschaftlich"), "").ToString.Trim
                oRow("Autor") = "Nicht kartierte Art: " & clsGlobalFunctions.NZ(oRow("NichtKartiert_Autor"), "").ToString.Trim

                cTmp.Clear()
                cTmp.Append(clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Wissenschaftlich"), ""))
                If (clsGlobalFunctions.NZ(oRow("NichtKartiert_Autor"), "").ToString.Trim <> "") Then cTmp.Append(" " & clsGlobalFunctions.NZ(oRow("NichtKartiert_Autor"), ""))
                If (clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), "").ToString.Trim <> (clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Wissenschaftlich"), "")) And clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), "").ToString.Trim <> "") Then cTmp.Append(" / " & clsGlobalFunctions.NZ(oRow("NichtKartiert_Art_Deutsch"), ""))

                oRow("Nicht_kartierte_Art") = cTmp.ToString


            ElseIf (IDArt >= 9999991 AndAlso IDArt <= 10000000) Then
                ' IDs 9999991 to 10000000 take both names from DummyArt and clear the author.
                oRow("Art_Deutsch") = "Nicht eingepflegte Art: " & clsGlobalFunctions.NZ(oRow("DummyArt"), "").ToString.Trim
                oRow("Art_Wissenschaftlich") = "Nicht eingepflegte Art: " & clsGlobalFunctions.NZ(oRow("DummyArt"), "").ToString.Trim
                oRow("Autor") = ""

                oRow("Nicht_eingepflegte_Art") = clsGlobalFunctions.NZ(oRow("DummyArt"), "").ToString.Trim
            End If

            ' This runs for every row, so the Beobachter column must exist in the result even if
            ' pruning removes it afterwards.
            If (oLayer.Flag_UseHideBeobachter = True) Then oRow("Beobachter") = "- Beobachter verborgen -"
        Next

        'entferne die schi§ felder
        Dim i As Integer
        ' Runs backwards so that removing a column does not shift any column not yet visited. The
        ' names are compared trimmed and upper-cased.
        For i = dTmp.Tables(0).Columns.Count - 1 To 0 Step -1

            Select Case dTmp.Tables(0).Columns(i).ColumnName.Trim.ToUpper
                ' These columns survive even when they are not configured, because the point
                ' coordinates below are read from them.
                Case Is = "xWGS84".ToUpper, "yWGS84".ToUpper
                    'Do nothing - wgs always wanted as well
                Case "ToleranzInfo".ToUpper
                    'Do nothing - tolernace info thingy is important
                Case Else
                    ' A column stays if either the default or the optional field list of the layer
                    ' contains its name. All other columns are removed.
                    If (oLayer.DefaultFields_Contains(dTmp.Tables(0).Columns(i).ColumnName) = True) Then
                        'do nothing
                    ElseIf (oLayer.OptionalFields_Contains(dTmp.Tables(0).Columns(i).ColumnName) = True) Then
                        'do nothing
                    Else
                        'remove column
                        dTmp.Tables(0).Columns.Remove(dTmp.Tables(0).Columns(i))
                    End If
            End Select

        Next


        'Anlegen Layer-Element 
        Layer_Node = xmlDoc.CreateNode(Xml.XmlNodeType.Element, oLayer.Name.Trim & "_layer", "")
        ' The layer element is named after the trimmed layer name plus "_layer", so a layer "X"
        ' gives "X_layer". The features are named "X_feature".
        rootParent.AppendChild(Layer_Node)

        'Name
        Root = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "name", GML)
        ' gml:name carries the trimmed layer title, not the layer name.
        Root.InnerText = oLayer.Title.Trim

        Layer_Node.AppendChild(Root)

        ' Pruning happens before this loop, so only the configured columns reach the output.
        For Each oRow As System.Data.DataRow In dTmp.Tables(0).Rows

            'Anlegen Feature_Node-Element zu Node
            Feature_Node = xmlDoc.CreateNode(Xml.XmlNodeType.Element, oLayer.Name.Trim & "_feature", "")

            Layer_Node.AppendChild(Feature_Node)

            'Ort anhängen!!!
            Root = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "Point", GML)

            ' The SRS is fixed to EPSG:4326, since the coordinates always come from the WGS84
            ' columns, whatever EPSG the request uses.
            Root.SetAttribute("srsName", "EPSG:4326")

            xValue = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "gml", "coordinates", GML)
            ' Decimal commas become dots, and x and y are joined by a comma. For example, "8,5"
            ' and "50,1" become "8.5,50.1". A null coordinate gives an empty part, such as
            ' ",50.1".
            xValue.InnerXml = clsGlobalFunctions.NZ(oRow("xWGS84"), "").ToString.Trim.Replace(",", ".") & "," & clsGlobalFunctions.NZ(oRow("yWGS84"), "").ToString.Trim.Replace(",", ".")

            Root.AppendChild(xValue)
            Feature_Node.AppendChild(Root)

            ' The WGS84 columns are also written here as plain elements, besides their use in the
            ' point.
            For Each oDataColumn As System.Data.DataColumn In oRow.Table.Columns

                ' A value that is empty after trimming produces no element at all. It is not
                ' written as an empty element.
                If (oRow(oDataColumn.ColumnName).ToString.Trim = "") Then

                Else
                    ' The column name is used as the element name without a namespace.
                    Root = xmlDoc.CreateNode(Xml.XmlNodeType.Element, oDataColumn.ColumnName, "")
                    Root.InnerText = oRow(oDataColumn.ColumnName).ToString.Trim
                    Feature_Node.AppendChild(Root)
                End If
            Next

        Next

        Return xmlDoc

    End Function

    ''' <summary>
    ''' Matches case-insensitively after Trim. Only IsAnonymous, Anzahl_Files, ID_Daten and ID_Ort
    ''' return True. The schema builder uses it to leave these columns out of the schema.
    ''' </summary>
    Private Function IsExcludeColumnOnWFS(ByVal ColumnName As String) As Boolean

        Select Case ColumnName.Trim.ToLower

            Case Is = "IsAnonymous".ToLower, "Anzahl_Files".ToLower
                Return True

            Case Is = "ID_Daten".ToLower

                Return True

            Case Is = "ID_Ort".ToLower

                Return True

            Case Else
                Return False

        End Select


    End Function

    ''' <summary>
    ''' Returns an XML Schema with one feature element and one complex type per configured layer in
    ''' the request. The columns come from a query result whose rows are not read.
    ''' </summary>
    Private Function GetWFSDescribeFeatureType(oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As System.Xml.XmlDocument
        'Beschreibung der Layerstruktur lt. MbCS-Konfig 
        Const _XMLSchema As String = "http://www.w3.org/2001/XMLSchema"

        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xComplexType, xExtension, xSeq, xElement, rootParent As Xml.XmlElement
        Dim dTmp As DataSet


        'Anlegen Root-Element mit Namespace für XSD und targetNamespace
        rootParent = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "schema", _XMLSchema)

        ' The mbcs prefix and the targetNamespace get the same value. This makes the "mbcs:" type
        ' references below resolve to the complex types defined in this schema.
        rootParent.SetAttribute("xmlns:mbcs", "https://cloud.mapservice.example/MapService.ashx?ID_CLOUD=1&version=1.0.0&service=WFS&REQUEST=Getcapabilities")
        rootParent.SetAttribute("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")
        rootParent.SetAttribute("xmlns:gml", "http://www.opengis.net/gml")
        rootParent.SetAttribute("targetNamespace", "https://cloud.mapservice.example/MapService.ashx?ID_CLOUD=1&version=1.0.0&service=WFS&REQUEST=Getcapabilities")
        rootParent.SetAttribute("elementFormDefault", "qualified")
        rootParent.SetAttribute("attributeFormDefault", "unqualified")

        xmlDoc.AppendChild(rootParent)

        ' Importing the GML feature schema makes gml:_Feature, gml:AbstractFeatureType and
        ' gml:GeometryPropertyType resolvable.
        xElement = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "import", _XMLSchema)        'import namespace declaration 
        xElement.SetAttribute("namespace", "http://www.opengis.net/gml")
        xElement.SetAttribute("schemaLocation", "http://schemas.opengis.net/gml/2.1.2/feature.xsd")

        rootParent.AppendChild(xElement)


        ' With no requested layers, the schema contains only the import.
        If (oData.GUID_Layers.Count = 0) Then
            'ALLE EBENEN
            Return xmlDoc
        End If

        For Each sGuid As String In oData.GUID_Layers

            'Find Layer in oData-Config
            If (oConfigMapServer.ContainsMapServiceLayer(sGuid) = False) Then
                ' GUIDs that are not configured are skipped silently, and no element is written
                ' for them.
                Continue For
            End If

            Dim oLayer As clsConfigMapServerLayer
            oLayer = oConfigMapServer.GetMapServiceLayer(sGuid)

            Select Case oLayer.ID_LayerType
                Case Is = clsEnums.eMapServiceLayerType.OrteUndGebiete

                    ' The query has an empty where clause and passes 1 where the feature-info code
                    ' passes FeatureCountQuery. Only the column structure of the result is used.
                    dTmp = Me._Acc.GetDataSet(oLayer.Connection, Me._FuncMapServer.GetDataQuery_WFS_Orte("", oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, 1), 0, False, Nothing, True, 0)

                    ' Unlike the observation branch, this one has no unconditional keep for the
                    ' WGS84 or ToleranzInfo columns. Only the Orte field lists decide.
                    For i As Integer = dTmp.Tables(0).Columns.Count - 1 To 0 Step -1

                        If (oLayer.DefaultFields_Orte_Contains(dTmp.Tables(0).Columns(i).ColumnName) = True) Then
                            'do nothing
                        ElseIf (oLayer.OptionalFields_Orte_Contains(dTmp.Tables(0).Columns(i).ColumnName) = True) Then
                            'do nothing
                        Else
                            'remove column
                            dTmp.Tables(0).Columns.Remove(dTmp.Tables(0).Columns(i))
                        End If
                    Next


                Case Else

                    ' This uses the same filter flags as the feature query, so the schema columns
                    ' come from the same query builder that the feature data uses.
                    dTmp = Me._Acc.GetDataSet(oLayer.Connection, Me._FuncMapServer.GetDataQuery_WFS("", 1, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies, oLayer.Connection), 0, False, Nothing, True, 0)

                    'entferne die schi§ felder
                    For i As Integer = dTmp.Tables(0).Columns.Count - 1 To 0 Step -1

                        Select Case dTmp.Tables(0).Columns(i).ColumnName.Trim.ToLower
                            Case Is = "xWGS84".ToLower, "yWGS84".ToLower
                                'Do nothing - wgs always wanted as well
                            Case "ToleranzInfo".ToLower
                                'Do nothing - tolernace info thingy is important
                            Case Else
                                If (oLayer.DefaultFields_Contains(dTmp.Tables(0).Columns(i).ColumnName) = True) Then
                                    'do nothing
                                ElseIf (oLayer.OptionalFields_Contains(dTmp.Tables(0).Columns(i).ColumnName) = True) Then
                                    'do nothing
                                Else
                                    'remove column
                                    dTmp.Tables(0).Columns.Remove(dTmp.Tables(0).Columns(i))
                                End If
                        End Select

                    Next

            End Select

            ' For example, a layer named "Orte" gives the element "Orte" of type "mbcs:OrteType",
            ' which can be substituted for gml:_Feature.
            xElement = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "element", _XMLSchema)
            xElement.SetAttribute("name", oLayer.Name)
            xElement.SetAttribute("type", "mbcs:" & oLayer.Name & "Type")
            xElement.SetAttribute("substitutionGroup", "gml:_Feature")

            rootParent.AppendChild(xElement)

            xComplexType = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "complexType", _XMLSchema)
            xComplexType.SetAttribute("name", oLayer.Name & "Type")
            rootParent.AppendChild(xComplexType)

            xElement = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "complexContent", _XMLSchema)
            xComplexType.AppendChild(xElement)

            xExtension = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "extension", _XMLSchema)
            ' Each layer type extends gml:AbstractFeatureType, and its own fields go into the
            ' sequence below.
            xExtension.SetAttribute("base", "gml:AbstractFeatureType")
            xElement.AppendChild(xExtension)

            xSeq = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "sequence", _XMLSchema)
            xExtension.AppendChild(xSeq)


            'Standard Geometry definieren
            xElement = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "element", _XMLSchema)
            ' Each layer type gets one optional geometry element, which comes first in the
            ' sequence before the data columns.
            xElement.SetAttribute("name", "msGeometry")
            xElement.SetAttribute("type", "gml:GeometryPropertyType")
            xElement.SetAttribute("minOccurs", "0")
            xElement.SetAttribute("maxOccurs", "1")
            xSeq.AppendChild(xElement)

            'hack for calc required fields
            For Each oColumn As System.Data.DataColumn In dTmp.Tables(0).Columns

                ' Excluded columns are left out of the schema only. Pruning has already removed
                ' any unconfigured column.
                If (Me.IsExcludeColumnOnWFS(oColumn.ColumnName)) Then Continue For

                xElement = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "xsd", "element", _XMLSchema)
                xElement.SetAttribute("name", oColumn.ColumnName.Trim)

                ' The mapping uses the lower-cased .NET type name. For example, Int16 gives
                ' xsd:int, Decimal gives xsd:double, and DateTime gives xsd:date, which has no
                ' time part.
                Select Case oColumn.DataType.Name.ToLower
                    Case Is = "Int32".ToLower, "Int16".ToLower
                        xElement.SetAttribute("type", "xsd:int")
                    Case Is = "Int64".ToLower
                        xElement.SetAttribute("type", "xsd:long")
                    Case Is = "Boolean".ToLower
                        xElement.SetAttribute("type", "xsd:boolean")
                    Case Is = "Int".ToLower
                        xElement.SetAttribute("type", "xsd:int")
                    Case Is = "Byte".ToLower
                        xElement.SetAttribute("type", "xsd:int")
                    Case Is = "Single".ToLower, "Double".ToLower
                        xElement.SetAttribute("type", "xsd:double")
                    Case Is = "Decimal".ToLower
                        xElement.SetAttribute("type", "xsd:double")
                    Case Is = "GUID".ToLower
                        xElement.SetAttribute("type", "xsd:string")
                    Case Is = "String".ToLower
                        xElement.SetAttribute("type", "xsd:string")
                    Case Is = "DateTime".ToLower
                        xElement.SetAttribute("type", "xsd:date")
                    Case Else
                        ' Unlisted types fall through with their .NET type name appended to "xsd:"
                        ' as it stands.
                        xElement.SetAttribute("type", "xsd:" & oColumn.DataType.Name)
                End Select

                ' Every data column is optional, so features with missing values still validate.
                ' maxOccurs keeps its XML Schema default of 1.
                xElement.SetAttribute("minOccurs", "0")
                xSeq.AppendChild(xElement)

            Next

        Next

        Return xmlDoc
    End Function

#End Region


#End Region

End Class
