' Builds the WMS 1.1.1 capabilities XML that the map service returns, as an in-memory XmlDocument
' assembled node by node. GetWMSCapabilities creates the root, the Service block and the
' Capability block with its request operations, then fills one container Layer with the configured
' layers and a fixed set of built-in grid and geographic layers. Configured layers go through
' AddWMSCapabilitiesLayer. The built-in layers go through the AddDefaultLayer_* helpers, and
' AddDefaultLayer_GeoItems is the one defined here. Every helper appends into the same document
' and parent node, so the order of the calls sets the order of elements in the output.
Imports NORNERIO.Standard.GIS

Partial Public Class clsMapService

    ''' <summary>
    ''' Creates a fresh document on each call. oConfigMapServer supplies the service Name, Title and
    ''' layer list, and oData supplies BasisURL for every link and ConnectionString_GeoItems, which
    ''' switches on the geographic layers. Children are appended in call order, so moving a block
    ''' also moves its element in the XML.
    ''' </summary>
    Private Function GetWMSCapabilities(ByVal oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As System.Xml.XmlDocument

        Dim oImage As System.Drawing.Image = Nothing
        Dim sTemp As String
        Dim sWMSURL As String = ""
        Dim sWMSLayerName As String = ""
        Dim BBOX_Left_Outer As Double = 0
        Dim BBOX_Top_Outer As Double = 0
        Dim BBOX_Right_Outer As Double = 0
        Dim BBOX_Bottom_Outer As Double = 0
        Dim BBOX_Left_Inner As Double = 0
        Dim BBOX_Top_Inner As Double = 0
        Dim BBOX_Right_Inner As Double = 0
        Dim BBOX_Bottom_Inner As Double = 0

        'XML-Dokument anlegen und zurückgeben
        Dim xmlDoc As New System.Xml.XmlDocument

        'Start-Tag WMS_Capabilities anhängen
        Dim NodeCapabilities As System.Xml.XmlElement
        ' The root carries only the version attribute and no namespace, because CreateNode is
        ' given an empty namespace URI.
        NodeCapabilities = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "WMS_Capabilities", "")

        NodeCapabilities.SetAttribute("version", "1.1.1")
        xmlDoc.AppendChild(NodeCapabilities)

        'Tag Service hinzufügen
        Dim NodeService As System.Xml.XmlElement
        ' Service and, further down, Capability are both direct children of the root, in that
        ' order.
        NodeService = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Service", "")
        NodeCapabilities.AppendChild(NodeService)

        'Name und Title des WMS-Dienstes
        sTemp = oConfigMapServer.Name
        Dim Node_Name As System.Xml.XmlElement
        Node_Name = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Name", "")
        ' Trim is called on the configured value, so Name and Title must not be Nothing here, or
        ' the call throws before anything else is appended.
        Node_Name.InnerText = sTemp.Trim
        NodeService.AppendChild(Node_Name)

        sTemp = oConfigMapServer.Title
        Dim Node_Title As System.Xml.XmlElement
        Node_Title = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Title", "")
        Node_Title.InnerText = sTemp.Trim
        NodeService.AppendChild(Node_Title)

        'Weitere Attribute hinzufügen: OnlineResource, ContactInformation, Fees, AccessConstraints
        Call AddMainCapabilities(oData, oConfigMapServer, xmlDoc, NodeService)

        'MaxWidth und MaxHeight hinzufügen
        'Hintergrund: Cadenza fordert die gewünschte Auflösung an (teilweise fix eingestellt mit WMTS-Dienst usw.):
        'Daher sind die Begrenzungen nicht relevant und es kann dementsprechend alles zurückgegeben werden.
        'Maximale Bilddimensionen: 4192
        Dim Node_MaxWidth As System.Xml.XmlElement
        Node_MaxWidth = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "MaxWidth", "")
        ' Both limits are fixed literal text and do not come from configuration, so a change has
        ' to be made in both places.
        Node_MaxWidth.InnerText = "4192"
        NodeService.AppendChild(Node_MaxWidth)

        Dim Node_MaxHeight As System.Xml.XmlElement
        Node_MaxHeight = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "MaxHeight", "")
        Node_MaxHeight.InnerText = "4192"
        NodeService.AppendChild(Node_MaxHeight)

        'Erweitern um: Exception -> XML und Layers
        Dim NodeCapability As System.Xml.XmlElement
        ' Capability holds Request, then Exception, then the layer tree, in the order the
        ' following blocks append them.
        NodeCapability = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Capability", "")
        NodeCapabilities.AppendChild(NodeCapability)

        'Anhängen des Tags Request an das Tag Capability
        Dim NodeRequest As System.Xml.XmlElement
        ' Request gets one child per supported operation: GetCapabilities, GetMap, GetFeatureInfo,
        ' GetLegendGraphic.
        NodeRequest = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Request", "")
        NodeCapability.AppendChild(NodeRequest)

        'Anhängen des Tags GetCapabilities an das Tag Capability
        Dim NodeGetCapabilities As System.Xml.XmlElement
        NodeGetCapabilities = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "GetCapabilities", "")
        NodeRequest.AppendChild(NodeGetCapabilities)
        Dim Node_Format As System.Xml.XmlElement
        Node_Format = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Format", "")
        Node_Format.InnerText = "text/xml"
        NodeGetCapabilities.AppendChild(Node_Format)
        Dim Node_DCPType As System.Xml.XmlElement
        Node_DCPType = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "DCPType", "")
        ' SecurityElement.Escape turns &, <, >, quotes and apostrophes in BasisURL into entities
        ' so the InnerXml parse succeeds, and the parser turns them back, so the href holds the
        ' original URL. The same Get/Post markup is repeated for each operation, and all of them
        ' point at BasisURL.
        Node_DCPType.InnerXml = "<HTTP>" + "<Get><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Get>" + "<Post><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Post></HTTP>"
        NodeGetCapabilities.AppendChild(Node_DCPType)

        'Anhängen des Tags GetMap an das Tag Capability
        Dim NodeGetMap As System.Xml.XmlElement
        NodeGetMap = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "GetMap", "")
        NodeRequest.AppendChild(NodeGetMap)
        ' Node_Format and Node_DCPType are reused only as variables; each CreateNode call makes a
        ' new element, so the nodes already appended to GetCapabilities stay unchanged.
        Node_Format = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Format", "")
        Node_Format.InnerText = "image/png"
        NodeGetMap.AppendChild(Node_Format)
        Node_DCPType = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "DCPType", "")
        ' GetMap advertises PNG only, with the same Get and Post endpoint as GetCapabilities.
        Node_DCPType.InnerXml = "<HTTP>" + "<Get><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Get>" + "<Post><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Post></HTTP>"
        NodeGetMap.AppendChild(Node_DCPType)

        'Anhängen des Tags GetFeatureInfo an das Tag Capability
        Dim NodeGetFeatureInfo As System.Xml.XmlElement
        NodeGetFeatureInfo = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "GetFeatureInfo", "")
        NodeRequest.AppendChild(NodeGetFeatureInfo)
        Node_Format = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Format", "")
        ' GetFeatureInfo lists three output formats as separate Format elements, appended in this
        ' order.
        Node_Format.InnerText = "text/html"
        NodeGetFeatureInfo.AppendChild(Node_Format)
        Node_Format = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Format", "")
        Node_Format.InnerText = "text/plain"
        NodeGetFeatureInfo.AppendChild(Node_Format)
        Node_Format = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Format", "")
        Node_Format.InnerText = "application/vnd.ogc.gml"
        NodeGetFeatureInfo.AppendChild(Node_Format)
        Node_DCPType = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "DCPType", "")
        Node_DCPType.InnerXml = "<HTTP>" + "<Get><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Get>" + "<Post><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Post></HTTP>"
        NodeGetFeatureInfo.AppendChild(Node_DCPType)

        'Anhängen des Tags GetLegendGraphic
        Dim NodeGetLegendGraphic As System.Xml.XmlElement
        NodeGetLegendGraphic = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "GetLegendGraphic", "")
        NodeRequest.AppendChild(NodeGetLegendGraphic)
        Node_Format = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Format", "")
        ' InnerXml is used here instead of InnerText; "image/png" holds no markup characters, so
        ' it parses to the same text node.
        Node_Format.InnerXml = "image/png"
        NodeGetLegendGraphic.AppendChild(Node_Format)
        Node_DCPType = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "DCPType", "")
        Node_DCPType.InnerXml = "<HTTP>" + "<Get><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Get>" + "<Post><OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" " + "xlink:href=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></Post></HTTP>"
        NodeGetLegendGraphic.AppendChild(Node_DCPType)

        Dim Node_Exception As System.Xml.XmlElement
        Node_Exception = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Exception", "")
        ' Lists the two exception formats, XML and BLANK, as child Format elements parsed from a
        ' literal string.
        Node_Exception.InnerXml = "<Format>XML</Format>" & _
                       "<Format>BLANK</Format>"
        NodeCapability.AppendChild(Node_Exception)

        'Backen des Basis-Layers
        Dim Node_Layer As System.Xml.XmlElement
        ' The top-level Layer gets a Title but no Name and serves only as the container that every
        ' configured and built-in layer below is appended to.
        Node_Layer = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Layer", "")
        Node_Title = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Title", "")
        Node_Title.InnerText = "Layers"
        Node_Layer.AppendChild(Node_Title)
        NodeCapability.AppendChild(Node_Layer)

        'Anhängen der einzelnen Layer
        For Each oConfigMapServerLayer As clsConfigMapServerLayer In oConfigMapServer.Layers

            'Nur Layer anzeigen, die sichtbar sind. Damit werden auch alle zusammengesetzten Layer-Namen angezeigt.
            If oConfigMapServerLayer.Flag_Visible = False Then Continue For

            'Nur Layer anzeigen, die auch in WMS aufgenommen werden sollen.
            If oConfigMapServerLayer.Flag_WMS = False Then Continue For

            'WMS-Layer hinzufügen. Hier keine Ausgabe der Karten, die mit den Map-Angaben geschrieben werden sollen.
            AddWMSCapabilitiesLayer(oData, oConfigMapServerLayer, xmlDoc, Node_Layer, False)

            'Wenn eigenständige Beschriftung existiert Layer mit Caption-Endung auswerten.
            If oConfigMapServerLayer.CaptionEnabled = True Then
                ' The same configured layer is added a second time with the flag True to produce
                ' its caption variant. A layer with CaptionEnabled therefore yields two sibling
                ' Layer entries, the plain one first.
                AddWMSCapabilitiesLayer(oData, oConfigMapServerLayer, xmlDoc, Node_Layer, True)
            End If

        Next

        'Default-Layer für das TK25-Raster hinzufügen.
        AddDefaultLayer_TK25(xmlDoc, Node_Layer, oData.BasisURL, "TK 25-Raster", "TK25".ToUpper, "TK25-Raster (inkl. Quadranten) für Deutschland.")

        'Default-Layer für das Captions des TK25-Raster hinzufügen.
        AddDefaultLayer_TK25(xmlDoc, Node_Layer, oData.BasisURL, "TK 25-Raster (Beschriftung)", "TK25Caption".ToUpper, "Beschriftung für das TK25-Raster für Deutschland.")

        'Default-Layer für das LAEA-Raster hinzufügen.
        AddDefaultLayer_LAEA(xmlDoc, Node_Layer, oData.BasisURL, "LAEA-Raster", "LAEA".ToUpper, "LAEA-Raster (10 x 10 km und 1 x 1 km Raster) für Europa.")

        'Default-Layer für das Captions des LAEA-Raster hinzufügen.
        AddDefaultLayer_LAEA(xmlDoc, Node_Layer, oData.BasisURL, "LAEA-Raster (Beschriftung)", "LAEACaption".ToUpper, "Beschriftung für das LAEA-Raster (10 x 10 km und 1 x 1 km Raster) für Europa.")

        'Default-Layer für das LAEA-Raster, das nur 10km anzeigt, hinzufügen.
        AddDefaultLayer_LAEA(xmlDoc, Node_Layer, oData.BasisURL, "LAEA-Raster (nur 10 km)", "LAEA10".ToUpper, "LAEA-Raster (nur 10 x 10 km Raster) für Europa.")

        'Default-Layer für das Captions des LAEA-Raster (nur 10km), hinzufügen.
        AddDefaultLayer_LAEA(xmlDoc, Node_Layer, oData.BasisURL, "LAEA-Raster (nur 10 km, Beschriftung)", "LAEA10Caption".ToUpper, "Beschriftung für das LAEA-Raster (nur 10 x 10 km Raster) für Europa.")

        'Wenn Geo-Items vorhanden sind (Ländergrenzen)
        If oData.ConnectionString_GeoItems.Trim <> "" Then

            'Default-Layer für Länder aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Länder", "GEOITEMSLAND".ToUpper, "Länder aus den geographischen Elementen von MultiBaseCS.")

            'Default-Layer für Captions des Länder aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Länder (Beschriftung)", "GEOITEMSLANDCaption".ToUpper, "Beschriftung für die Länder aus den geographischen Elementen von MultiBaseCS.")

            'Default-Layer für Bundesländer/Provinzen aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Bundesländer/Provinzen", "GEOITEMSBundeslandProvinz".ToUpper, "Bundesländer bzw. Provinzen aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

            'Default-Layer für Captions der Bundesländer/Provinzen aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Bundesländer/Provinzen (Beschriftung)", "GEOITEMSBundeslandProvinzCaption".ToUpper, "Beschriftung für die Bundesländer bzw. Provinzen aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

            'Default-Layer für Kreise aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Kreise", "GEOITEMSKreis".ToUpper, "Kreise aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

            'Default-Layer für Captions zu Kreisen aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Kreise (Beschriftung)", "GEOITEMSKreisCaption".ToUpper, "Beschriftung für die Kreise aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

            'Default-Layer für Gemeinden aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Gemeinden", "GEOITEMSGemeinde".ToUpper, "Gemeinden aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

            'Default-Layer für Captions zu Gemeinden aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Gemeinden (Beschriftung)", "GEOITEMSGemeindeCaption".ToUpper, "Beschriftung für die Gemeinden aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

            'Default-Layer für kreisfreie Städte aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Kreisfreie Städte", "GEOITEMSKreisfreieStadt".ToUpper, "Kreisfreie Städte aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

            'Default-Layer für Captions zu kreisfreien Städten aus den geographischen Elementen hinzufügen.
            AddDefaultLayer_GeoItems(xmlDoc, Node_Layer, oData.BasisURL, "Kreisfreie Städte (Beschriftung)", "GEOITEMSKreisfreieStadtCaption".ToUpper, "Beschriftung für die kreisfreien Städte aus den geographischen Elementen von MultiBaseCS. Es werden maximal 2000 Elemente zurückgegeben.")

        End If

        ' The caller receives the whole document. Nothing in it is cached, so the next call builds
        ' it again from the current configuration.
        Return xmlDoc

    End Function

    ''' <summary>
    ''' Appends one fixed-layout Layer element to oNode_ParentLayer. It holds Name, Title and
    ''' Abstract from the arguments, a keyword list, eight SRS entries, a LatLonBoundingBox, seven
    ''' BoundingBox elements and a default Style with a legend link. The projected boxes come from
    ''' the shared _Proj instance, so it must be ready before this method runs.
    ''' </summary>
    Private Sub AddDefaultLayer_GeoItems(ByVal oDoc As System.Xml.XmlDocument, ByVal oNode_ParentLayer As System.Xml.XmlElement, ByVal BasisURL As String, ByVal Title As String, ByVal Name As String, ByVal [Abstract] As String)

        'Initialisierung der Variablen
        Dim bbox_w, bbox_s, bbox_e, bbox_n As Double
        bbox_w = 0
        bbox_s = 0
        bbox_e = 0
        bbox_n = 0
        Dim temp_x, temp_y As Double
        temp_x = 0
        temp_y = 0
        Dim NodeLayer As System.Xml.XmlElement
        Dim Node As System.Xml.XmlElement
        Dim Node_Sub As System.Xml.XmlElement
        Dim sTemp As String
        Dim lstTemp As String
        Dim lstKeyword As String()

        NodeLayer = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Layer", "")
        ' All three flags are "0": the layer is not queryable, not opaque and not cascaded,
        ' whatever the geographic level.
        NodeLayer.SetAttribute("queryable", "0") 'Nein
        NodeLayer.SetAttribute("opaque", "0") 'Nein
        NodeLayer.SetAttribute("cascaded", "0") 'Nein
        ' The layer is attached to the parent first and filled in afterwards. Children added later
        ' still appear under it, in the order they are appended.
        oNode_ParentLayer.AppendChild(NodeLayer)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Name", "")
        Node.InnerText = Name
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Title", "")
        Node.InnerText = Title
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Abstract", "")
        Node.InnerText = [Abstract]
        NodeLayer.AppendChild(Node)
        ' The keyword source is a fixed comma-separated string. Split on commas, blank parts are
        ' skipped and each part is trimmed, so "a, ,b" would give two Keyword elements. With
        ' "GeoItems" exactly one is written.
        lstTemp = "GeoItems"
        If lstTemp.Trim <> "" Then
            Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "KeywordList", "")
            lstKeyword = lstTemp.Split(","c)
            For Each sTemp In lstKeyword
                If sTemp.Trim = "" Then Continue For
                Node_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Keyword", "")
                Node_Sub.InnerText = sTemp.Trim
                Node.AppendChild(Node_Sub)
            Next
            NodeLayer.AppendChild(Node)
        End If
        'Projektionen anhängen
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:3857"
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:4326"
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:25832"
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:25833"
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:31466"
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:31467"
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:31468"
        NodeLayer.AppendChild(Node)
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        Node.InnerText = "EPSG:31469"
        NodeLayer.AppendChild(Node)

        'BoundingBox (WGS84, EPSG:4326), SRS="EPSG:4326" (X = Länge, Y = Breite, Angabe in Grad)
        bbox_w = -180
        bbox_s = -90
        bbox_e = 180
        bbox_n = 90

        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "LatLonBoundingBox", "")
        ' Replace(",", ".") keeps a dot as the decimal mark whatever the thread culture. Under a
        ' German culture, -12.5 would print as "-12,5" and is written as "-12.5". Double.ToString
        ' adds no grouping separators by default, so only the decimal comma is affected.
        Node.SetAttribute("minx", bbox_w.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:4326")
        Node.SetAttribute("minx", bbox_w.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'BoundingBox (WebMercator, EPSG:3857), SRS="EPSG:3857" (X = Rechtswert, Y = Hochwert, Angabe in Metern)
        bbox_w = -180
        ' Latitude is limited to ±85 degrees because Web Mercator's y value grows without limit
        ' toward the poles and cannot be projected at ±90.
        bbox_s = -85
        bbox_e = 180
        bbox_n = 85

        temp_x = bbox_w
        temp_y = bbox_s
        ' The code relies on ProjectPoint writing the projected coordinates back into temp_x and
        ' temp_y, since it reads them right after the call. The box is taken from two corners
        ' only: south-west gives minx/miny and north-east gives maxx/maxy.
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 3857)
        Dim bbox_w_WM As Double = temp_x
        Dim bbox_s_WM As Double = temp_y

        temp_x = bbox_e
        temp_y = bbox_n
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 3857)
        Dim bbox_e_WM As Double = temp_x
        Dim bbox_n_WM As Double = temp_y

        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:3857")
        Node.SetAttribute("minx", bbox_w_WM.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s_WM.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e_WM.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n_WM.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'BoundingBox (UTM32N, EPSG:25832), SRS="EPSG:25832" (X = Rechtswert, Y = Hochwert, Angabe in Metern) (Wichtig für WMTS, da nur für WMS der Default SRS = Projektion verwendet wird!!!)
        bbox_w = 4
        ' These four degree values, longitude 4 to 16 and latitude 45 to 70, are not reassigned
        ' afterwards. The UTM33N and all four Gauss-Krüger boxes below project the same corners,
        ' so changing them here changes all six boxes.
        bbox_s = 45
        bbox_e = 16
        bbox_n = 70

        temp_x = bbox_w
        temp_y = bbox_s
        ' The same two-corner projection is applied to the UTM 32N box, and each later block
        ' repeats it only with a different EPSG target code.
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 25832)
        Dim bbox_w_UTM32N As Double = temp_x
        Dim bbox_s_UTM32N As Double = temp_y

        temp_x = bbox_e
        temp_y = bbox_n
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 25832)
        Dim bbox_e_UTM32N As Double = temp_x
        Dim bbox_n_UTM32N As Double = temp_y

        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:25832")
        Node.SetAttribute("minx", bbox_w_UTM32N.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s_UTM32N.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e_UTM32N.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n_UTM32N.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'BoundingBox (UTM33N, EPSG:25833), SRS="EPSG:25833" (X = Rechtswert, Y = Hochwert, Angabe in Metern)
        temp_x = bbox_w
        temp_y = bbox_s
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 25833)
        Dim bbox_w_UTM33N As Double = temp_x
        Dim bbox_s_UTM33N As Double = temp_y

        temp_x = bbox_e
        temp_y = bbox_n
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 25833)
        Dim bbox_e_UTM33N As Double = temp_x
        Dim bbox_n_UTM33N As Double = temp_y
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:25833")
        Node.SetAttribute("minx", bbox_w_UTM33N.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s_UTM33N.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e_UTM33N.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n_UTM33N.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'BoundingBox (DHDN 3 Degree Gauss-Kruger Zone 2), SRS="EPSG:31466" (X = Rechtswert, Y = Hochwert, Angabe in Metern)
        temp_x = bbox_w
        temp_y = bbox_s
        ' The Gauss-Krüger zones 2 to 5 each project the same geographic corners, so the four
        ' boxes differ only by their target system.
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31466)
        Dim bbox_w_GK2 As Double = temp_x
        Dim bbox_s_GK2 As Double = temp_y

        temp_x = bbox_e
        temp_y = bbox_n
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31466)
        Dim bbox_e_GK2 As Double = temp_x
        Dim bbox_n_GK2 As Double = temp_y
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:31466")
        Node.SetAttribute("minx", bbox_w_GK2.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s_GK2.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e_GK2.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n_GK2.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'BoundingBox (DHDN 3 Degree Gauss-Kruger Zone 3), SRS="EPSG:31467" (X = Rechtswert, Y = Hochwert, Angabe in Metern)
        temp_x = bbox_w
        temp_y = bbox_s
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31467)
        Dim bbox_w_GK3 As Double = temp_x
        Dim bbox_s_GK3 As Double = temp_y

        temp_x = bbox_e
        temp_y = bbox_n
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31467)
        Dim bbox_e_GK3 As Double = temp_x
        Dim bbox_n_GK3 As Double = temp_y
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:31467")
        Node.SetAttribute("minx", bbox_w_GK3.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s_GK3.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e_GK3.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n_GK3.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'BoundingBox (DHDN 3 Degree Gauss-Kruger Zone 4), SRS="EPSG:31468" (X = Rechtswert, Y = Hochwert, Angabe in Metern)
        temp_x = bbox_w
        temp_y = bbox_s
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31468)
        Dim bbox_w_GK4 As Double = temp_x
        Dim bbox_s_GK4 As Double = temp_y

        temp_x = bbox_e
        temp_y = bbox_n
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31468)
        Dim bbox_e_GK4 As Double = temp_x
        Dim bbox_n_GK4 As Double = temp_y
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:31468")
        Node.SetAttribute("minx", bbox_w_GK4.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s_GK4.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e_GK4.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n_GK4.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'BoundingBox (DHDN 3 Degree Gauss-Kruger Zone 5), SRS="EPSG:31469" (X = Rechtswert, Y = Hochwert, Angabe in Metern)
        temp_x = bbox_w
        temp_y = bbox_s
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31469)
        Dim bbox_w_GK5 As Double = temp_x
        Dim bbox_s_GK5 As Double = temp_y

        temp_x = bbox_e
        temp_y = bbox_n
        _Proj.ProjectPoint(temp_x, temp_y, 4326, 31469)
        Dim bbox_e_GK5 As Double = temp_x
        Dim bbox_n_GK5 As Double = temp_y
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        Node.SetAttribute("SRS", "EPSG:31469")
        Node.SetAttribute("minx", bbox_w_GK5.ToString.Replace(",", "."))
        Node.SetAttribute("miny", bbox_s_GK5.ToString.Replace(",", "."))
        Node.SetAttribute("maxx", bbox_e_GK5.ToString.Replace(",", "."))
        Node.SetAttribute("maxy", bbox_n_GK5.ToString.Replace(",", "."))
        NodeLayer.AppendChild(Node)

        'Style
        Node = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Style", "")
        NodeLayer.AppendChild(Node)
        Node_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Name", "")
        Node_Sub.InnerText = "default"
        Node.AppendChild(Node_Sub)
        Node_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Title", "")
        Node_Sub.InnerText = "Standard-Icon"
        Node.AppendChild(Node_Sub)
        Node_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "LegendURL", "")
        ' The declared 16 x 16 size is fixed text and is not read from the image that the legend
        ' request returns.
        Node_Sub.SetAttribute("width", "16")
        Node_Sub.SetAttribute("height", "16")
        ' Inside InnerXml, "&amp;" is parsed into a plain "&" in the href. The link is therefore
        ' BasisURL followed directly by "&SERVICE=...", so BasisURL must already carry a query
        ' string for the parameters to be read.
        Node_Sub.InnerXml = "<Format>image/png</Format>" + "<OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" xlink:type=""simple"" xlink:href=""" & System.Security.SecurityElement.Escape(BasisURL) & "&amp;SERVICE=WMS&amp;VERSION=1.1.1&amp;REQUEST=GetLegendGraphic&amp;LAYER=" & Name & "&amp;FORMAT=image/png&amp;STYLE=default"" />"
        ' Name is put into the href without escaping, so it must not contain XML special
        ' characters. The upper-case ASCII names passed in from GetWMSCapabilities meet this.
        Node.AppendChild(Node_Sub)

    End Sub

End Class
