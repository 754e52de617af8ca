' Builds the per-layer parts of a WMS 1.1.1 GetCapabilities document, draws the small legend image
' for a requested layer, and lists grid cell codes that cover a WGS84 box. AddWMSCapabilitiesLayer
' appends one Layer element to a parent element created by the caller. The LegendURL it writes
' points at a GetLegendGraphic request against BasisURL for the same layer name.
' GetWMSLegendGraphic renders such an image from the layer's configuration. Capabilities and cell
' codes both use the shared _Proj projector, and both legend methods look up icon files in the
' mapped ~/Images/MapIcons folder.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles.LangRes
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Web


Partial Public Class clsMapService


#Region "Properties"

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Appends one Layer element, filled from the layer configuration, to oNode_ParentLayer in
    ''' oDoc. With IsCaptionLayer set, the same configuration yields a separate, non-queryable layer
    ''' whose name gets the suffix _Caption and whose title gets (Beschriftung), so a caller that
    ''' wants both layers calls this twice. Children appear in append order: Name, Title, Abstract,
    ''' optional KeywordList, eight SRS, one LatLonBoundingBox, eight BoundingBox, then Style.
    ''' </summary>
    Private Sub AddWMSCapabilitiesLayer(ByVal oData As clsMapRequestData,
                                       ByVal oConfigMapServerLayer As clsConfigMapServerLayer,
                                       ByRef oDoc As System.Xml.XmlDocument,
                                       ByRef oNode_ParentLayer As System.Xml.XmlElement,
                                       IsCaptionLayer As Boolean)


        ' oNode first holds the new Layer element. From the Style section on, it is reused for the
        ' Style children, so anything meant for the Layer itself must be appended before that
        ' point.
        Dim oNode As System.Xml.XmlElement
        Dim oNode_Sub As System.Xml.XmlElement
        Dim oNode_Keyword As System.Xml.XmlElement
        Dim tmpText As String = ""
        Dim tmpIconFile As String = ""
        Dim tmpMapIconPath As String = ""
        Dim tmpKeyWords() As String


        ' Working corners for the projected bounding boxes. Each projection leaves its result in
        ' these variables, which are then read back, so they are reloaded from the WGS84 values
        ' before every target system.
        Dim xOut As Double = 0.0
        Dim yOut As Double = 0.0
        Dim xMaxOut As Double = 0.0
        Dim yMaxOut As Double = 0.0

        ' Layer extent in geographic coordinates (EPSG:4326) from the configuration; every box
        ' below is derived from these four values.
        Dim xMinWGS84 As Double = 0.0
        Dim yMinWGS84 As Double = 0.0
        Dim xMaxWGS84 As Double = 0.0
        Dim yMaxWGS84 As Double = 0.0
        ' Only the non-caption legend branch loads an image into this; in the caption branch it is
        ' still Nothing.
        Dim tmpLegendGraphic As System.Drawing.Image = Nothing


        'LayerUnterknoten Layer erzeugen 
        oNode = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Layer", "")
        ' Caption layers are advertised as not queryable (0); regular layers as queryable (1).
        If IsCaptionLayer Then
            oNode.SetAttribute("queryable", "0")
        Else
            oNode.SetAttribute("queryable", "1")
        End If
        oNode.SetAttribute("opaque", "0")
        oNode.SetAttribute("cascaded", "0")
        ' The element is attached to the parent before its children are added; it stays live in
        ' the document, so later appends still appear in the output.
        oNode_ParentLayer.AppendChild(oNode)

        'Layer - Name
        If IsCaptionLayer Then
            oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Name", "")
            ' The _Caption suffix separates this name from the regular layer. The same suffixed
            ' name is repeated in the LegendURL further down, so both must change together.
            oNode_Sub.InnerText = oConfigMapServerLayer.Name & "_Caption"
            oNode.AppendChild(oNode_Sub)
        Else
            oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Name", "")
            oNode_Sub.InnerText = oConfigMapServerLayer.Name
            oNode.AppendChild(oNode_Sub)
        End If

        'Layer - Title
        If IsCaptionLayer Then
            oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Title", "")
            oNode_Sub.InnerText = oConfigMapServerLayer.Title & " (Beschriftung)"
            oNode.AppendChild(oNode_Sub)
        Else
            oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Title", "")
            oNode_Sub.InnerText = oConfigMapServerLayer.Title
            oNode.AppendChild(oNode_Sub)
        End If

        'Layer - Abstract
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Abstract", "")
        oNode_Sub.InnerText = oConfigMapServerLayer.Abstract
        oNode.AppendChild(oNode_Sub)

        'Layer - Schlagworte
        tmpText = oConfigMapServerLayer.KeyWords
        ' Keyword text that is blank or only whitespace produces no KeywordList element at all,
        ' rather than an empty one.
        If tmpText.Trim = "" Then
        Else
            oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "KeywordList", "")
            ' Entries are split on commas, trimmed, and skipped when empty, so "a, ,b," yields
            ' exactly the two keywords a and b.
            tmpKeyWords = tmpText.Split(","c)
            For Each tmpWord As String In tmpKeyWords
                If tmpWord.Trim = "" Then
                Else
                    oNode_Keyword = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Keyword", "")
                    oNode_Keyword.InnerText = tmpWord.Trim
                    oNode_Sub.AppendChild(oNode_Keyword)
                End If
            Next
            oNode.AppendChild(oNode_Sub)
        End If

        '###############################################################################################

        'Layer - CRS - EPSG:3857
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        ' The eight SRS codes listed here correspond one to one with the eight BoundingBox
        ' elements written further down; adding a system means adding both.
        oNode_Sub.InnerText = "EPSG:3857"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Layer - CRS - EPSG:4326
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        oNode_Sub.InnerText = "EPSG:4326"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Layer - CRS - EPSG:25832
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        oNode_Sub.InnerText = "EPSG:25832"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Layer - CRS - EPSG:25833
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        oNode_Sub.InnerText = "EPSG:25833"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Layer - CRS - EPSG:31466
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        oNode_Sub.InnerText = "EPSG:31466"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Layer - CRS - EPSG:31467
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        oNode_Sub.InnerText = "EPSG:31467"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Layer - CRS - EPSG:31468
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        oNode_Sub.InnerText = "EPSG:31468"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Layer - CRS - EPSG:31469
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "SRS", "")
        oNode_Sub.InnerText = "EPSG:31469"
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - LatLonBB 
        xMinWGS84 = oConfigMapServerLayer.xMinWGS84
        yMinWGS84 = oConfigMapServerLayer.yMinWGS84
        xMaxWGS84 = oConfigMapServerLayer.xMaxWGS84
        yMaxWGS84 = oConfigMapServerLayer.yMaxWGS84

        ' The geographic extent is written unchanged as the LatLonBoundingBox.
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "LatLonBoundingBox", "")
        ' Double.ToString follows the current culture, which may use a comma as the decimal
        ' separator. Replacing it gives the dot form the XML needs, e.g. 9,5 becomes 9.5.
        oNode_Sub.SetAttribute("minx", xMinWGS84.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yMinWGS84.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxWGS84.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxWGS84.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:3857
        xOut = xMinWGS84
        yOut = yMinWGS84

        xMaxOut = xMaxWGS84
        yMaxOut = yMaxWGS84
        _Proj.ProjectPoint(xOut, yOut, 4326, 3857)
        _Proj.ProjectPoint(xMaxOut, yMaxOut, 4326, 3857)
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_Sub.SetAttribute("SRS", "EPSG:3857")
        oNode_Sub.SetAttribute("minx", xOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxOut.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:4326
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        ' EPSG:4326 needs no projection: the configured WGS84 values are written as they are,
        ' repeating the LatLonBoundingBox with an explicit SRS attribute.
        oNode_Sub.SetAttribute("SRS", "EPSG:4326")
        oNode_Sub.SetAttribute("minx", xMinWGS84.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yMinWGS84.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxWGS84.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxWGS84.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:25832
        xOut = xMinWGS84
        yOut = yMinWGS84

        xMaxOut = xMaxWGS84
        yMaxOut = yMaxWGS84
        _Proj.ProjectPoint(xOut, yOut, 4326, 25832)
        _Proj.ProjectPoint(xMaxOut, yMaxOut, 4326, 25832)
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_Sub.SetAttribute("SRS", "EPSG:25832")
        oNode_Sub.SetAttribute("minx", xOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxOut.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:25833
        xOut = xMinWGS84
        yOut = yMinWGS84

        xMaxOut = xMaxWGS84
        yMaxOut = yMaxWGS84
        _Proj.ProjectPoint(xOut, yOut, 4326, 25833)
        _Proj.ProjectPoint(xMaxOut, yMaxOut, 4326, 25833)
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_Sub.SetAttribute("SRS", "EPSG:25833")
        oNode_Sub.SetAttribute("minx", xOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxOut.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:31466
        xOut = xMinWGS84
        yOut = yMinWGS84

        xMaxOut = xMaxWGS84
        yMaxOut = yMaxWGS84
        _Proj.ProjectPoint(xOut, yOut, 4326, 31466)
        _Proj.ProjectPoint(xMaxOut, yMaxOut, 4326, 31466)
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_Sub.SetAttribute("SRS", "EPSG:31466")
        oNode_Sub.SetAttribute("minx", xOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxOut.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:31467
        xOut = xMinWGS84
        yOut = yMinWGS84

        xMaxOut = xMaxWGS84
        yMaxOut = yMaxWGS84
        _Proj.ProjectPoint(xOut, yOut, 4326, 31467)
        _Proj.ProjectPoint(xMaxOut, yMaxOut, 4326, 31467)
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_Sub.SetAttribute("SRS", "EPSG:31467")
        oNode_Sub.SetAttribute("minx", xOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxOut.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:31468
        xOut = xMinWGS84
        yOut = yMinWGS84

        xMaxOut = xMaxWGS84
        yMaxOut = yMaxWGS84
        _Proj.ProjectPoint(xOut, yOut, 4326, 31468)
        _Proj.ProjectPoint(xMaxOut, yMaxOut, 4326, 31468)
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_Sub.SetAttribute("SRS", "EPSG:31468")
        oNode_Sub.SetAttribute("minx", xOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxOut.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################
        'Kartendienst-Layer - EPSG:31469
        xOut = xMinWGS84
        yOut = yMinWGS84

        xMaxOut = xMaxWGS84
        yMaxOut = yMaxWGS84
        _Proj.ProjectPoint(xOut, yOut, 4326, 31469)
        _Proj.ProjectPoint(xMaxOut, yMaxOut, 4326, 31469)
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_Sub.SetAttribute("SRS", "EPSG:31469")
        oNode_Sub.SetAttribute("minx", xOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("miny", yOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxx", xMaxOut.ToString.Replace(",", "."))
        oNode_Sub.SetAttribute("maxy", yMaxOut.ToString.Replace(",", "."))
        oNode.AppendChild(oNode_Sub)

        '###############################################################################################

        'Lager - Style
        oNode_Sub = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Style", "")
        oNode.AppendChild(oNode_Sub)


        'Layer - Style - Name
        oNode = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Name", "")
        oNode.InnerText = "default"
        oNode_Sub.AppendChild(oNode)

        'Layer - Style - Title
        oNode = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "Title", "")
        oNode.InnerText = "Standard-Icon"
        oNode_Sub.AppendChild(oNode)

        'Layer - Style - LegendURL
        If IsCaptionLayer Then
            ' For caption layers no icon file is read, so the advertised legend size is IconSize
            ' by IconSize; a size of 16 gives width 16 and height 16.
            oNode = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "LegendURL", "")
            If tmpLegendGraphic Is Nothing = False Then
                oNode.SetAttribute("width", tmpLegendGraphic.Width)
                oNode.SetAttribute("height", tmpLegendGraphic.Height)
            Else
                oNode.SetAttribute("width", oConfigMapServerLayer.IconSize)
                oNode.SetAttribute("height", oConfigMapServerLayer.IconSize)
            End If
            ' The markup is parsed by InnerXml, so the query string must stay escaped: &#063; is
            ' the character reference for the question mark and each &amp; for an ampersand.
            oNode.InnerXml = "<Format>image/png</Format>" &
                             "<OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" xlink:type=""simple"" " &
                             "xlink:href=""" & _
                             System.Security.SecurityElement.Escape(oData.BasisURL) & "&#063;SERVICE=WMS&amp;VERSION=1.1.1&amp;REQUEST=GetLegendGraphic&amp;LAYER=" & _
                             oConfigMapServerLayer.Name & "_Caption" & _
                             "&amp;FORMAT=image/png&amp;STYLE=default" & _
                             """ />"
            ' The LegendURL is attached to the Style element held in oNode_Sub, not to the Layer.
            oNode_Sub.AppendChild(oNode)
        Else
            ' Regular layers read the configured icon so that the LegendURL can state its real
            ' pixel size. A blank IconFile skips loading and the size falls back to IconSize.
            tmpIconFile = oConfigMapServerLayer.IconFile
            If tmpIconFile.Trim = "" Then
            Else
                ' IconFile may be given with or without a leading backslash. It is normalised so
                ' that appending it to the mapped folder inserts a separator, e.g. pins\red.png
                ' becomes \pins\red.png.
                If tmpIconFile.StartsWith("\") = False Then tmpIconFile = "\" & tmpIconFile
                ' Resolves the virtual folder ~/Images/MapIcons to a physical path through
                ' HttpContext.Current, so this needs a current web request.
                tmpMapIconPath = HttpContext.Current.Server.MapPath("~/Images/MapIcons")
                If tmpLegendGraphic Is Nothing Then
                    If System.IO.File.Exists(tmpMapIconPath & tmpIconFile) Then
                        ' A file that exists but cannot be decoded as an image leaves
                        ' tmpLegendGraphic as Nothing, and the size then falls back to IconSize.
                        Try
                            tmpLegendGraphic = System.Drawing.Image.FromFile(tmpMapIconPath & tmpIconFile)
                        Catch ex As Exception
                            tmpLegendGraphic = Nothing
                        End Try
                    End If
                End If
            End If
            ' Width and height come from the loaded image when there is one, e.g. a 32 × 37 pin
            ' gives width 32 and height 37; otherwise IconSize fills both.
            oNode = oDoc.CreateNode(System.Xml.XmlNodeType.Element, "LegendURL", "")
            If tmpLegendGraphic Is Nothing = False Then
                oNode.SetAttribute("width", tmpLegendGraphic.Width)
                oNode.SetAttribute("height", tmpLegendGraphic.Height)
            Else
                oNode.SetAttribute("width", oConfigMapServerLayer.IconSize)
                oNode.SetAttribute("height", oConfigMapServerLayer.IconSize)
            End If
            ' BasisURL is XML-escaped before it goes into the href attribute. The result is a
            ' GetLegendGraphic request for this layer's name, in PNG with the default style.
            oNode.InnerXml = "<Format>image/png</Format>" &
                             "<OnlineResource xmlns:xlink=""http://www.w3.org/1999/xlink"" xlink:type=""simple"" " &
                             "xlink:href=""" & _
                             System.Security.SecurityElement.Escape(oData.BasisURL) & "&#063;SERVICE=WMS&amp;VERSION=1.1.1&amp;REQUEST=GetLegendGraphic&amp;LAYER=" & _
                             oConfigMapServerLayer.Name & _
                             "&amp;FORMAT=image/png&amp;STYLE=default" & _
                             """ />"
            oNode_Sub.AppendChild(oNode)

            ' Image.FromFile keeps the file locked until the image is disposed, so the image is
            ' released as soon as its width and height have been read.
            If tmpLegendGraphic Is Nothing Then
            Else
                tmpLegendGraphic.Dispose()
                tmpLegendGraphic = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renders the legend symbol for the first layer GUID in oData as a bitmap. The geometry type
    ''' decides what is drawn: points use the configured icon file if it loads and a drawn marker
    ''' shape otherwise, lines get a diagonal stroke, and polygons a square. A layer that is not
    ''' configured gives a small white bitmap. The returned image belongs to the caller.
    ''' </summary>
    Private Function GetWMSLegendGraphic(ByVal oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As Image
        Dim tmpMarkerList As New System.Collections.Generic.List(Of System.Drawing.Point)

        ' Defaults for the symbol: 10 pixels with a 2-pixel outline. Only the point branch
        ' replaces them from the configuration, so line and polygon legends always use size 10.
        Dim tmpSymbolSize As Integer = 10
        Dim tmpSymbolWidth As Integer = 2

        Dim tmpColor As Color

        Dim tmpMapServiceLayer As clsConfigMapServerLayer
        Dim tmpBitmap As System.Drawing.Bitmap
        Dim tmpGraphic As System.Drawing.Graphics

        ' Starts as Punkt, so layer types other than the two handled below are drawn as points.
        Dim tmpGeometrieType As clsEnums.eMapServiceLayerGeometrieType = clsEnums.eMapServiceLayerGeometrieType.Punkt
        Dim tmpPath As String
        Dim tmpIconMapPath As String

        Dim tmpBrushFill As System.Drawing.Brush = Nothing
        Dim tmpBrushText As System.Drawing.Brush = Nothing
        Dim tmpIcon As System.Drawing.Image = Nothing

        ' Fallback 10 × 10 white image, returned when the layer is missing. The fill uses the
        ' requested width and height but is clipped to the bitmap.
        tmpBitmap = New Bitmap(10, 10, PixelFormat.Format32bppArgb)
        tmpGraphic = Graphics.FromImage(tmpBitmap)
        tmpGraphic.FillRectangle(New SolidBrush(Color.White), 0, 0, oData.Width, oData.Height)

        ' Only the first entry of GUID_Layers is used; any further layers in the request get no
        ' legend from this method.
        If oConfigMapServer.ContainsMapServiceLayer(oData.GUID_Layers(0)) = False Then Return tmpBitmap
        tmpMapServiceLayer = oConfigMapServer.GetMapServiceLayer(oData.GUID_Layers(0))

        ' Beobachtungen layers are always drawn as points; OrteUndGebiete layers take the geometry
        ' type from their configuration.
        Select Case tmpMapServiceLayer.ID_LayerType
            Case clsEnums.eMapServiceLayerType.Beobachtungen
                tmpGeometrieType = clsEnums.eMapServiceLayerGeometrieType.Punkt
            Case clsEnums.eMapServiceLayerType.OrteUndGebiete
                tmpGeometrieType = tmpMapServiceLayer.ID_GeometrieType
        End Select

        Select Case tmpGeometrieType
            Case clsEnums.eMapServiceLayerGeometrieType.Punkt
                tmpColor = Drawing.Color.Red
                tmpSymbolSize = 10
                tmpSymbolWidth = 2
                tmpPath = tmpMapServiceLayer.IconFile

                ' The configured size and border width replace the defaults only when positive, so
                ' a value of 0 keeps 10 and 2.
                If tmpMapServiceLayer.IconSize > 0 Then tmpSymbolSize = tmpMapServiceLayer.IconSize
                If tmpMapServiceLayer.IconBorderWidth > 0 Then tmpSymbolWidth = tmpMapServiceLayer.IconBorderWidth
                If tmpIcon Is Nothing = False Then
                    tmpIcon.Dispose()
                    tmpIcon = Nothing
                End If

                If tmpPath.Trim = "" Then
                Else
                    If tmpPath.StartsWith("\") = False Then tmpPath = "\" & tmpPath
                    tmpIconMapPath = HttpContext.Current.Server.MapPath("~/Images/MapIcons")
                    If tmpIcon Is Nothing Then
                        If System.IO.File.Exists(tmpIconMapPath & tmpPath) Then
                            Try
                                tmpIcon = System.Drawing.Image.FromFile(tmpIconMapPath & tmpPath)
                                ' tmpPath becomes the full path only after a successful load; its
                                ' extension then selects how the icon is copied.
                                tmpPath = tmpIconMapPath & tmpPath
                            Catch ex As Exception
                                tmpIcon = Nothing
                            End Try
                        End If
                    End If
                End If

                If tmpIcon Is Nothing = False Then
                    ' The extension is trimmed and lower-cased, so .ICO and .ico take the same
                    ' branch.
                    Select Case System.IO.Path.GetExtension(tmpPath).Trim.ToLower
                        ' .ico files are scaled into a square of the symbol size, e.g. 24 × 24
                        ' when IconSize is 24; every other format is copied at its own pixel size.
                        Case ".ico"
                            tmpBitmap = New Bitmap(tmpSymbolSize, tmpSymbolSize, PixelFormat.Format32bppArgb)
                            tmpGraphic = Graphics.FromImage(tmpBitmap)
                            tmpGraphic.FillRectangle(New SolidBrush(Color.White), 0, 0, tmpSymbolSize, tmpSymbolSize)
                            tmpGraphic.DrawImage(tmpIcon, 0, 0, tmpSymbolSize, tmpSymbolSize)
                        Case Else
                            tmpBitmap = New Bitmap(tmpIcon.Width, tmpIcon.Height, PixelFormat.Format32bppArgb)
                            tmpGraphic = Graphics.FromImage(tmpBitmap)
                            tmpGraphic.FillRectangle(New SolidBrush(Color.White), 0, 0, tmpIcon.Width, tmpIcon.Height)
                            tmpGraphic.DrawImage(tmpIcon, 0, 0, tmpIcon.Width, tmpIcon.Height)
                    End Select
                Else
                    ' The drawn marker starts at (1,1) and is tmpSymbolSize wide, and the 3 extra
                    ' pixels leave room for the outline: size 10 gives a 13 × 13 bitmap with the
                    ' shape spanning 1 to 11.
                    tmpBitmap = New Bitmap(tmpSymbolSize + 3, tmpSymbolSize + 3, PixelFormat.Format32bppArgb)
                    tmpGraphic = Graphics.FromImage(tmpBitmap)
                    tmpGraphic.FillRectangle(New SolidBrush(Color.White), 0, 0, tmpSymbolSize + 3, tmpSymbolSize + 3)

                    ' ConvertToRbg receives a fallback colour. Blank colour text skips the call
                    ' and keeps the current value of tmpColor.
                    If tmpMapServiceLayer.IconColor.Trim <> "" Then
                        tmpColor = ConvertToRbg(tmpMapServiceLayer.IconColor.Trim, Color.Red)
                    End If

                    tmpBrushFill = New SolidBrush(tmpColor)
                    If tmpBrushFill Is Nothing Then Return tmpBitmap

                    ' tmpColor still holds the fill colour at this point, so a blank
                    ' IconBorderColor draws the outline in the fill colour.
                    If tmpMapServiceLayer.IconBorderColor.Trim <> "" Then
                        tmpColor = ConvertToRbg(tmpMapServiceLayer.IconBorderColor.Trim, Color.DarkSlateGray)
                    End If
                    tmpBrushText = New SolidBrush(tmpColor)
                    If tmpBrushText Is Nothing Then Return tmpBitmap

                    Select Case tmpMapServiceLayer.IconStyle
                        Case clsEnums.eMapServiceIcon.Viereck
                            tmpGraphic.FillRectangle(CType(tmpBrushFill, SolidBrush), 1, 1, tmpSymbolSize, tmpSymbolSize)
                            tmpGraphic.DrawRectangle(New System.Drawing.Pen(CType(tmpBrushText, SolidBrush), tmpSymbolWidth), 1, 1, tmpSymbolSize, tmpSymbolSize)
                        Case clsEnums.eMapServiceIcon.Dreieck_Spitze
                            ' Triangle with its base along the top and its tip at the bottom
                            ' centre. CInt rounds halves to even, so size 10 puts the tip at x 5
                            ' and size 5 puts it at x 2. The first point is repeated to close the
                            ' outline.
                            tmpMarkerList.Add(New System.Drawing.Point(1, 1))
                            tmpMarkerList.Add(New System.Drawing.Point(tmpSymbolSize, 1))
                            tmpMarkerList.Add(New System.Drawing.Point(CInt(tmpSymbolSize / 2), tmpSymbolSize))
                            tmpMarkerList.Add(New System.Drawing.Point(1, 1))

                            tmpGraphic.FillPolygon(CType(tmpBrushFill, SolidBrush), tmpMarkerList.ToArray)
                            tmpGraphic.DrawPolygon(New System.Drawing.Pen(CType(tmpBrushText, SolidBrush), tmpSymbolWidth), tmpMarkerList.ToArray)
                        Case clsEnums.eMapServiceIcon.Dreieck_Basis
                            ' Mirror image of the previous case: base along the bottom edge, tip
                            ' at the top centre.
                            tmpMarkerList.Add(New System.Drawing.Point(1, tmpSymbolSize))
                            tmpMarkerList.Add(New System.Drawing.Point(CInt(tmpSymbolSize / 2), 1))
                            tmpMarkerList.Add(New System.Drawing.Point(tmpSymbolSize, tmpSymbolSize))
                            tmpMarkerList.Add(New System.Drawing.Point(1, tmpSymbolSize))

                            tmpGraphic.FillPolygon(CType(tmpBrushFill, SolidBrush), tmpMarkerList.ToArray)
                            tmpGraphic.DrawPolygon(New System.Drawing.Pen(CType(tmpBrushText, SolidBrush), tmpSymbolWidth), tmpMarkerList.ToArray)
                        ' Any other icon style falls back to a circle of the symbol size.
                        Case Else
                            tmpGraphic.FillEllipse(CType(tmpBrushFill, SolidBrush), 1, 1, tmpSymbolSize, tmpSymbolSize)
                            tmpGraphic.DrawEllipse(New System.Drawing.Pen(CType(tmpBrushText, SolidBrush), tmpSymbolWidth), 1, 1, tmpSymbolSize, tmpSymbolSize)
                    End Select

                End If
                ' The source icon is disposed once it has been copied into tmpBitmap, which
                ' releases the file lock taken by Image.FromFile.
                If tmpIcon Is Nothing = False Then
                    tmpIcon.Dispose()
                    tmpIcon = Nothing
                End If


            Case clsEnums.eMapServiceLayerGeometrieType.Linie
                ' Line legend: a 2-pixel diagonal from bottom-left (0,10) to top-right (10,0) in a
                ' 13 × 13 bitmap, coloured from LineColor with black passed as the fallback.
                tmpBitmap = New Bitmap(tmpSymbolSize + 3, tmpSymbolSize + 3, PixelFormat.Format32bppArgb)
                tmpGraphic = Graphics.FromImage(tmpBitmap)
                tmpGraphic.FillRectangle(New SolidBrush(Color.White), 0, 0, tmpSymbolSize + 3, tmpSymbolSize + 3)
                If tmpMapServiceLayer.LineColor.Trim <> "" Then
                    tmpColor = ConvertToRbg(tmpMapServiceLayer.LineColor.Trim, Color.Black)
                End If
                tmpBrushText = New SolidBrush(tmpColor)
                If tmpBrushText Is Nothing Then Return tmpBitmap


                tmpGraphic.DrawLine(New System.Drawing.Pen(CType(tmpBrushText, SolidBrush), 2), 0, tmpSymbolSize, tmpSymbolSize, 0)

            ' Polygon legend: a square of the symbol size, filled only when Flag_Filled is set and
            ' always outlined with a 1-pixel pen.
            Case clsEnums.eMapServiceLayerGeometrieType.Polygon
                tmpBitmap = New Bitmap(tmpSymbolSize + 3, tmpSymbolSize + 3, PixelFormat.Format32bppArgb)
                tmpGraphic = Graphics.FromImage(tmpBitmap)
                tmpGraphic.FillRectangle(New SolidBrush(Color.White), 0, 0, tmpSymbolSize + 3, tmpSymbolSize + 3)

                If tmpMapServiceLayer.FillColor.Trim <> "" Then
                    tmpColor = ConvertToRbg(tmpMapServiceLayer.FillColor.Trim, Color.Red)
                End If
                tmpBrushFill = New SolidBrush(tmpColor)
                If tmpBrushFill Is Nothing Then Return tmpBitmap

                ' As with point markers, a blank OutlineColor leaves tmpColor at the fill colour,
                ' so the outline matches the fill.
                If tmpMapServiceLayer.OutlineColor.Trim <> "" Then
                    tmpColor = ConvertToRbg(tmpMapServiceLayer.OutlineColor.Trim, Color.Black)
                End If
                tmpBrushText = New SolidBrush(tmpColor)
                If tmpBrushText Is Nothing Then Return tmpBitmap

                If tmpMapServiceLayer.Flag_Filled Then
                    tmpGraphic.FillRectangle(CType(tmpBrushFill, SolidBrush), 1, 1, tmpSymbolSize, tmpSymbolSize)
                End If

                tmpGraphic.DrawRectangle(New System.Drawing.Pen(CType(tmpBrushText, SolidBrush), 1), 1, 1, tmpSymbolSize, tmpSymbolSize)
        End Select

        Return tmpBitmap

    End Function

    ''' <summary>
    ''' Lists the grid cell codes that cover a WGS84 box. Each corner is projected to EPSG:3035 and
    ''' looked up with GetLAEA10Num. The two three-digit indices taken from each code span a
    ''' rectangle of index ranges, and every index pair inside it is turned back into a code. The
    ''' list is empty when any projection fails or when the ranges exceed MaxItems.
    ''' </summary>
    Public Function GetLAEACellCodes(ByVal xMinWGS84 As Double, ByVal yMinWGS84 As Double, ByVal xMaxWGS84 As Double, ByVal yMaxWGS84 As Double, Optional MaxItems As Integer = 10000) As List(Of Integer)

        ' tmpLAEA10NumsMinX and tmpLAEA10NumsMaxX hold the lowest and highest first index;
        ' tmpLAEA10NumsX and tmpLAEA10NumsY hold the lowest and highest second index.
        Dim tmpLAEA10NumsX As Integer = 0
        Dim tmpLAEA10NumsY As Integer = 0
        Dim tmpLAEA10NumsMinX As Integer = 0
        Dim tmpLAEA10NumsMaxX As Integer = 0
        Dim xOut As Double = 0.0
        Dim yOut As Double = 0.0
        Dim tmpLAEA10Num As Integer = 0
        Dim tmpLAEA10NumDim1 As Integer = 0
        Dim tmpLAEA10NumDim2 As Integer = 0
        Dim tmpLAEA10Codes As New List(Of Integer)

        ' The projection works in place on xOut and yOut. If any corner fails to project, the
        ' method ends with an empty list.
        xOut = xMinWGS84
        yOut = yMinWGS84
        If _Proj.ProjectPoint(xOut, yOut, 4326, 3035) = False Then Return tmpLAEA10Codes
        ' Codes are read as eight-digit numbers: characters 3 to 5 give the first index and
        ' characters 6 to 8 the second, e.g. 10432287 gives 432 and 287.
        tmpLAEA10Num = NORNERIO.Standard.GIS.clsRasterFunctions.GetLAEA10Num(xOut, yOut)
        ' A 0 result is replaced by the grid extreme for this corner, which widens the range to
        ' the grid edge: 1 and 1 for the lower-left corner.
        If tmpLAEA10Num = 0 Then
            tmpLAEA10NumDim1 = 1
            tmpLAEA10NumDim2 = 1
        Else
            tmpLAEA10NumDim1 = CInt(tmpLAEA10Num.ToString.Substring(2, 3))
            tmpLAEA10NumDim2 = CInt(tmpLAEA10Num.ToString.Substring(5))
        End If

        ' The first corner sets both ends of each range; the other three corners only widen them.
        tmpLAEA10NumsMinX = tmpLAEA10NumDim1
        tmpLAEA10NumsMaxX = tmpLAEA10NumDim1
        tmpLAEA10NumsX = tmpLAEA10NumDim2
        tmpLAEA10NumsY = tmpLAEA10NumDim2

        xOut = xMinWGS84
        yOut = yMaxWGS84
        If _Proj.ProjectPoint(xOut, yOut, 4326, 3035) = False Then Return tmpLAEA10Codes
        tmpLAEA10Num = NORNERIO.Standard.GIS.clsRasterFunctions.GetLAEA10Num(xOut, yOut)
        ' For the upper-left corner, a 0 result falls back to first index 1 and second index 999.
        If tmpLAEA10Num = 0 Then
            tmpLAEA10NumDim1 = 1
            tmpLAEA10NumDim2 = 999
        Else
            tmpLAEA10NumDim1 = CInt(tmpLAEA10Num.ToString.Substring(2, 3))
            tmpLAEA10NumDim2 = CInt(tmpLAEA10Num.ToString.Substring(5))
        End If
        If tmpLAEA10NumDim1 < tmpLAEA10NumsMinX Then tmpLAEA10NumsMinX = tmpLAEA10NumDim1
        If tmpLAEA10NumDim2 < tmpLAEA10NumsX Then tmpLAEA10NumsX = tmpLAEA10NumDim2
        If tmpLAEA10NumDim1 > tmpLAEA10NumsMaxX Then tmpLAEA10NumsMaxX = tmpLAEA10NumDim1
        If tmpLAEA10NumDim2 > tmpLAEA10NumsY Then tmpLAEA10NumsY = tmpLAEA10NumDim2

        xOut = xMaxWGS84
        yOut = yMaxWGS84
        If _Proj.ProjectPoint(xOut, yOut, 4326, 3035) = False Then Return tmpLAEA10Codes
        tmpLAEA10Num = NORNERIO.Standard.GIS.clsRasterFunctions.GetLAEA10Num(xOut, yOut)
        ' For the upper-right corner, a 0 result falls back to 999 for both indices.
        If tmpLAEA10Num = 0 Then
            tmpLAEA10NumDim1 = 999
            tmpLAEA10NumDim2 = 999
        Else
            tmpLAEA10NumDim1 = CInt(tmpLAEA10Num.ToString.Substring(2, 3))
            tmpLAEA10NumDim2 = CInt(tmpLAEA10Num.ToString.Substring(5))
        End If
        If tmpLAEA10NumDim1 < tmpLAEA10NumsMinX Then tmpLAEA10NumsMinX = tmpLAEA10NumDim1
        If tmpLAEA10NumDim2 < tmpLAEA10NumsX Then tmpLAEA10NumsX = tmpLAEA10NumDim2
        If tmpLAEA10NumDim1 > tmpLAEA10NumsMaxX Then tmpLAEA10NumsMaxX = tmpLAEA10NumDim1
        If tmpLAEA10NumDim2 > tmpLAEA10NumsY Then tmpLAEA10NumsY = tmpLAEA10NumDim2

        xOut = xMaxWGS84
        yOut = yMinWGS84
        If _Proj.ProjectPoint(xOut, yOut, 4326, 3035) = False Then Return tmpLAEA10Codes
        tmpLAEA10Num = NORNERIO.Standard.GIS.clsRasterFunctions.GetLAEA10Num(xOut, yOut)
        ' For the lower-right corner, a 0 result falls back to first index 999 and second index 1.
        If tmpLAEA10Num = 0 Then
            tmpLAEA10NumDim1 = 999
            tmpLAEA10NumDim2 = 1
        Else
            tmpLAEA10NumDim1 = CInt(tmpLAEA10Num.ToString.Substring(2, 3))
            tmpLAEA10NumDim2 = CInt(tmpLAEA10Num.ToString.Substring(5))
        End If
        If tmpLAEA10NumDim1 < tmpLAEA10NumsMinX Then tmpLAEA10NumsMinX = tmpLAEA10NumDim1
        If tmpLAEA10NumDim2 < tmpLAEA10NumsX Then tmpLAEA10NumsX = tmpLAEA10NumDim2
        If tmpLAEA10NumDim1 > tmpLAEA10NumsMaxX Then tmpLAEA10NumsMaxX = tmpLAEA10NumDim1
        If tmpLAEA10NumDim2 > tmpLAEA10NumsY Then tmpLAEA10NumsY = tmpLAEA10NumDim2

        ' The limit compares the product of the two index spans, e.g. spans 50 and 40 give 2000,
        ' within the default 10000. A corner that falls back to 1 or 999 can push the product to
        ' 998 × 998 and return an empty list.
        If ((tmpLAEA10NumsMaxX - tmpLAEA10NumsMinX) * (tmpLAEA10NumsY - tmpLAEA10NumsX)) > MaxItems Then Return tmpLAEA10Codes

        ' Both loops are inclusive, so spans 50 and 40 give 51 × 41 = 2091 codes. Each is rebuilt
        ' as 10000000 + first × 1000 + second, e.g. 432 and 287 give 10432287.
        For tmpNumX As Integer = tmpLAEA10NumsMinX To tmpLAEA10NumsMaxX
            For tmpNumY As Integer = tmpLAEA10NumsX To tmpLAEA10NumsY
                tmpLAEA10Codes.Add(10000000 + tmpNumX * 1000 + tmpNumY)
            Next
        Next
        Return tmpLAEA10Codes
    End Function


#End Region

End Class
