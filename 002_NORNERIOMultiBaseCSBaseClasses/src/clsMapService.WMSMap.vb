' Renders a map image in WMS style: it builds a blank bitmap of the requested size, then draws the
' requested layers onto it one after another. GetWMSMap first merges the geometry and caption
' layer IDs into one ordered, duplicate-free list. For each layer it sets style values and fills
' shared lists (regions, outline paths, line paths, icon points, caption points) through the
' GetGeometries*, GetPoints and configuration calls. It then draws those lists in a fixed order:
' filled areas and outlines, line paths, point icons, captions. Style variables live outside the
' loop, so any value a layer does not set is carried over from the previous layer.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D

Imports NORNERIO.Standard.GIS

Partial Public Class clsMapService

#Region "MapImage als WMS holen"
    ''' <summary>
    ''' Holt als WMS die Kartengrafik mit Höhe, Breite, Bounding-Box, Layern und Style
    ''' </summary>
    Private Function GetWMSMap(oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As Image

        ' Loaded icon image for the current layer; it is disposed after that layer's points are
        ' drawn, so each layer loads its own file again.
        Dim oPointIcon As Image = Nothing
        'Die WMS-Bitmap      
        Dim oBitmap As Bitmap  'darauf wird gezeichnet
        Dim oGraphics As Graphics 'das damit
        'bei der Beschriftung benötigt
        Dim oBackColor As Color 'Vordergrundfarbe für: Grafik, Kreis, Beschriftung, Linien  , o Rahmen um Punkte
        Dim oForeBrush As Brush = Nothing 'Punkt
        Dim oEndBrush As Brush = Nothing 'Kreis/Rahmen um Linie
        Dim oPen As Pen = Nothing 'Punkt
        ' Pixel positions at which point symbols are drawn; this is either filled by the geometry
        ' getters or returned by GetPoints.
        Dim alstPointIconPixels As List(Of Point) = Nothing 'die Punkte in Pixelgrösse, die eine Icon-Datei erzeugen
        ' Paths drawn as plain lines with the line pen and never filled.
        Dim alstPointAreaPath As List(Of Drawing2D.GraphicsPath) = Nothing 'die Punkte in Pixelgrösse, die eine Icon-Datei erzeugen
        ' Areas that are filled with the fill brush, but only when boolFill is True.
        Dim alstGemarkungsREGIONs As List(Of System.Drawing.Region) = Nothing ' die Punkte in Pixelgrösse, die eine Punktgrafik erzeugen, Linien in Pixelgrösse, Gemarkungsgrenzen in Pixelgrösse
        ' Paths drawn with the outline pen; for grid layers these are the only visible geometry.
        Dim alstGemarkungsPATHs As List(Of Drawing2D.GraphicsPath) = Nothing
        Dim oGeometries As List(Of NetTopologySuite.Geometries.Geometry)

        ' Caption anchors; each one holds text, a centre point and an optional marker position.
        Dim alstTextPoints As List(Of udtTextPoints) = Nothing
        ' Reusable vertex buffer for triangle symbols; it is cleared before each point.
        Dim alstPointIconPoints As New List(Of Point) 'Punkte, die als Name des Punktes beschriftet werden
        Dim strIconFilename As String = ""
        Dim strIconFolder As String = ""

        ' Fallback style values; the configured-layer branch resets them, the built-in layer
        ' branches overwrite only some of them.
        Dim intIconSize As Integer = 10
        Dim intIconBorderWidth As Integer = 2
        Dim intLineWidth As Integer = 2
        Dim intOutlineWidth As Integer = 2
        Dim intCaptionSize As Integer = 10
        Dim intFillPercent As Integer = 100
        Dim enCaptionStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim strFillColor As String = ""
        Dim strOutlineColor As String = ""
        Dim strLineColor As String = ""
        Dim strIconColor As String = ""
        Dim strIconBorderColor As String = ""
        Dim strCaptionColor As String = ""
        Dim intIconStyle As Integer = 0
        Dim boolFill As Boolean = False
        Dim bFlag_DrawOutlines As Boolean = False
        Dim bFlag_FillGeometries As Boolean = False
        ' Reference number handed to GetGeometries_GeoItems; it selects which built-in area set is
        ' loaded.
        Dim intGemeindeGebidRef = 0

        ' Ordered union of the requested layer IDs; this order is also the drawing order.
        Dim alstLayersToProcess As New List(Of String)

        'Initial
        oBitmap = New Bitmap(oData.Width, oData.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        ' The caller receives oBitmap and owns it; only oGraphics is disposed here.
        oGraphics = Graphics.FromImage(oBitmap)

        'Optional Hintergrund auf White setzen oder Transparent lassen
        If oData.IsTransparent = True Then
            ' Filling with Color.Transparent leaves the ARGB pixels fully transparent; the Else
            ' branch makes the background opaque white.
            oGraphics.FillRectangle(New SolidBrush(Color.Transparent), 0, 0, oData.Width, oData.Height)
        Else
            oGraphics.FillRectangle(New SolidBrush(Color.White), 0, 0, oData.Width, oData.Height)
        End If

        'von 2x GUID_DEFAULT-Probleem KARTE Vermeiden
        For Each strLayer As String In oData.GUID_Layers
            ' Geometry layers are added first and caption layers are appended only if they are
            ' new. Example: Layers [A,B] and Captions [B,C] give [A,B,C], so B is drawn once.
            If alstLayersToProcess.Contains(strLayer) Then Continue For
            alstLayersToProcess.Add(strLayer)
        Next
        For Each strLayer As String In oData.GUID_LayersCaption
            If alstLayersToProcess.Contains(strLayer) Then Continue For
            alstLayersToProcess.Add(strLayer)
        Next

        ' Each pass replaces or refills the shared lists and then draws everything they hold, so a
        ' later layer paints over an earlier one.
        For Each strGUIDLayer As String In alstLayersToProcess

            'gd LAND                   
            'gd LAND-Beschriftung
            'gd Bundesland                
            'gd Bundesland-Beschriftung
            'gd Kreis                     
            'gd Kreis-Beschriftung
            'gd Gemeinde                      
            'gd Gemeinde-Beschriftung
            'gd Kreisfreie-Stadt        
            'gd cGUID_Default_KreisfreieStadtCaption
            'gd cGUID_Default_LAEA10, cGUID_Default_LAEA10_Caption
            'gd cGUID_Default_TK25
            'gd cGUID_Default_TK25_Caption
            'gd cGUID_Default_LAEA1, cGUID_Default_LAEA1_Caption
            'gd cGUID_Default_TK25_Quadrant, cGUID_Default_TK25_Quadrant_Caption

            Select Case strGUIDLayer

                ' Built-in administrative layers; each geometry layer and its caption layer share
                ' the same reference number but set different flags.
                Case cGUID_Default_Land, cGUID_Default_LandCaption, cGUID_Default_BundeslandProvinz, cGUID_Default_BundeslandProvinzCaption, cGUID_Default_Kreis, cGUID_Default_KreisCaption,
                    cGUID_Default_Gemeinde, cGUID_Default_GemeindeCaption, cGUID_Default_KreisfreieStadt, cGUID_Default_KreisfreieStadtCaption

                    ' Flags are reset first so that only the flag chosen by the inner Select
                    ' reaches GetGeometries_GeoItems. Colours, fill percent and line colour are
                    ' not reset here.
                    boolFill = False
                    bFlag_DrawOutlines = False
                    bFlag_FillGeometries = False

                    Select Case strGUIDLayer

                        ' Geometry variants set bFlag_FillGeometries and caption variants set
                        ' bFlag_DrawOutlines. GetGeometries_GeoItems decides from these which
                        ' lists to fill.
                        Case cGUID_Default_Land
                            intGemeindeGebidRef = 855
                            bFlag_FillGeometries = True
                            intLineWidth = 3
                            intOutlineWidth = 3
                            strOutlineColor = "#FC05E0"
                        Case cGUID_Default_LandCaption
                            intGemeindeGebidRef = 855
                            bFlag_DrawOutlines = True
                            strCaptionColor = "#FC05E0"
                            intCaptionSize = 12
                            enCaptionStyle = FontStyle.Bold
                        Case cGUID_Default_BundeslandProvinz
                            intGemeindeGebidRef = 854
                            bFlag_FillGeometries = True
                            intLineWidth = 2
                            intOutlineWidth = 2
                            strOutlineColor = "#FC05E0"
                        Case cGUID_Default_BundeslandProvinzCaption
                            intGemeindeGebidRef = 854
                            bFlag_DrawOutlines = True
                            strCaptionColor = "#FC05E0"
                            intCaptionSize = 12
                            enCaptionStyle = FontStyle.Bold
                        Case cGUID_Default_Kreis
                            intGemeindeGebidRef = 856
                            bFlag_FillGeometries = True
                            intLineWidth = 2
                            intOutlineWidth = 2
                            strOutlineColor = "#FF0000"
                        Case cGUID_Default_KreisCaption
                            intGemeindeGebidRef = 856
                            bFlag_DrawOutlines = True
                            strCaptionColor = "#FF0000"
                            intCaptionSize = 12
                            enCaptionStyle = FontStyle.Bold

                        Case cGUID_Default_Gemeinde
                            intGemeindeGebidRef = 862
                            bFlag_FillGeometries = True
                            intLineWidth = 2
                            intOutlineWidth = 2
                            strOutlineColor = "#FF6464"
                        Case cGUID_Default_GemeindeCaption
                            intGemeindeGebidRef = 862
                            bFlag_DrawOutlines = True
                            strCaptionColor = "#FF6464"
                            intCaptionSize = 12
                            enCaptionStyle = FontStyle.Bold
                        Case cGUID_Default_KreisfreieStadt
                            intGemeindeGebidRef = 1444
                            bFlag_FillGeometries = True
                            intLineWidth = 2
                            intOutlineWidth = 2
                            strOutlineColor = "#FF0000"
                        Case cGUID_Default_KreisfreieStadtCaption
                            intGemeindeGebidRef = 1444
                            bFlag_DrawOutlines = True
                            strCaptionColor = "#FF0000"
                            intCaptionSize = 12
                            enCaptionStyle = FontStyle.Bold

                    End Select


                    ' A False return skips this layer entirely, and nothing is drawn for it.
                    If Not GetGeometries_GeoItems(oData, intGemeindeGebidRef, bFlag_FillGeometries, bFlag_DrawOutlines, alstPointIconPixels, alstPointAreaPath, alstGemarkungsREGIONs, alstGemarkungsPATHs, alstTextPoints) Then Continue For

                Case cGUID_Default_LAEA10, cGUID_Default_LAEA10_Caption

                    ' One call delivers both the grid geometry and its labels; the inner Select
                    ' below then discards whichever part this layer ID does not draw.
                    If Not GetGeometries_LAEA10(oData, alstGemarkungsREGIONs, alstGemarkungsPATHs, alstTextPoints) Then Continue For

                    ' Icon and line lists are replaced with empty ones so that points or paths
                    ' left by an earlier layer are not drawn again for this grid.
                    alstPointIconPixels = New List(Of Point) '(leer)
                    alstPointAreaPath = New List(Of Drawing2D.GraphicsPath) '(leer)
                    intLineWidth = 2
                    intOutlineWidth = 2
                    strOutlineColor = "#ff0000"
                    strCaptionColor = "#ff0000"
                    ' With boolFill False the grid regions are not filled; only
                    ' alstGemarkungsPATHs is drawn as outline.
                    boolFill = False
                    intCaptionSize = 12
                    enCaptionStyle = FontStyle.Bold

                    'hier ggfls. richtige Fälle checken
                    Select Case strGUIDLayer
                        Case cGUID_Default_LAEA10
                            'Plz-Text löschen
                            alstTextPoints.Clear()
                        Case cGUID_Default_LAEA10_Caption
                            'Plz-Geometries löschen
                            alstGemarkungsREGIONs.Clear()
                            alstGemarkungsPATHs.Clear()
                    End Select

                Case cGUID_Default_TK25, cGUID_Default_TK25_Caption

                    ' The False argument asks for the plain TK25 grid; the quadrant layer below
                    ' passes True to the same function.
                    If Not GetGeometries_TK25(oData, False, alstGemarkungsREGIONs, alstGemarkungsPATHs, alstTextPoints) Then Continue For

                    alstPointIconPixels = New List(Of Point) '(leer)
                    alstPointAreaPath = New List(Of Drawing2D.GraphicsPath) '(leer)
                    intLineWidth = 2
                    intOutlineWidth = 2
                    strOutlineColor = "#ff0000"
                    strCaptionColor = "#ff0000"
                    boolFill = False
                    intCaptionSize = 12
                    enCaptionStyle = FontStyle.Bold

                    'hier ggfls. richtige Fälle checken
                    Select Case strGUIDLayer
                        Case cGUID_Default_TK25
                            'Plz-Text löschen
                            alstTextPoints.Clear()
                        Case cGUID_Default_TK25_Caption
                            'Plz-Geometries löschen
                            alstGemarkungsREGIONs.Clear()
                            alstGemarkungsPATHs.Clear()
                    End Select

                Case cGUID_Default_LAEA1, cGUID_Default_LAEA1_Caption

                    ' Unlike the LAEA10 and TK25 branches, this one sets no caption size or style,
                    ' so those values are kept from the previous layer.
                    If Not GetGeometries_LAEA1(oData, alstGemarkungsREGIONs, alstGemarkungsPATHs, alstTextPoints) Then Continue For

                    alstPointIconPixels = New List(Of Point) '(leer)
                    alstPointAreaPath = New List(Of Drawing2D.GraphicsPath) '(leer)
                    intLineWidth = 1
                    intOutlineWidth = 1
                    strOutlineColor = "#ffa2a2"
                    strCaptionColor = "#ffa2a2"
                    boolFill = False
                    'hier ggfls. richtige Fälle checken
                    Select Case strGUIDLayer
                        Case cGUID_Default_LAEA1
                            'Plz-Text löschen
                            alstTextPoints.Clear()
                        Case cGUID_Default_LAEA1_Caption
                            'Plz-Geometries löschen
                            alstGemarkungsREGIONs.Clear()
                            alstGemarkungsPATHs.Clear()
                    End Select

                Case cGUID_Default_TK25_Quadrant, cGUID_Default_TK25_Quadrant_Caption

                    ' Same TK25 retrieval as above, with True for the quadrant subdivision; it
                    ' uses the thinner 1-pixel lines of the LAEA1 branch.
                    If Not GetGeometries_TK25(oData, True, alstGemarkungsREGIONs, alstGemarkungsPATHs, alstTextPoints) Then Continue For

                    alstPointIconPixels = New List(Of Point) '(leer)
                    alstPointAreaPath = New List(Of Drawing2D.GraphicsPath) '(leer)
                    intLineWidth = 1
                    intOutlineWidth = 1
                    strOutlineColor = "#ffa2a2"
                    strCaptionColor = "#ffa2a2"
                    boolFill = False
                    'hier ggfls. richtige Fälle checken
                    Select Case strGUIDLayer
                        Case cGUID_Default_TK25_Quadrant
                            'Plz-Text löschen
                            alstTextPoints.Clear()
                        Case cGUID_Default_TK25_Quadrant_Caption
                            'Plz-Geometries löschen
                            alstGemarkungsREGIONs.Clear()
                            alstGemarkungsPATHs.Clear()
                    End Select

                Case Else

                    ' Layer IDs that are neither built in nor configured are ignored instead of
                    ' raising an error.
                    If Not oConfigMapServer.ContainsMapServiceLayer(strGUIDLayer) Then Continue For  'wg. ERROR

                    'für Punkte und Symbole z.B.1: O R T E                                
                    Dim oConfigMapServerLayer As clsConfigMapServerLayer = oConfigMapServer.GetMapServiceLayer(strGUIDLayer)

                    'Flag_Visible ausgeschaltet, wenn der Layer auf Unsichtbar steht
                    If oConfigMapServerLayer.Flag_Visible = False Then Continue For
                    ' Only layers marked for WMS output are rendered here.
                    If oConfigMapServerLayer.Flag_WMS = False Then Continue For

                    ' The flags come from which request list named the layer, so a layer in both
                    ' lists gets geometry and captions.
                    bFlag_DrawOutlines = oData.GUID_LayersCaption.Contains(strGUIDLayer)
                    bFlag_FillGeometries = oData.GUID_Layers.Contains(strGUIDLayer)

                    Select Case oConfigMapServerLayer.ID_LayerType
                        Case clsEnums.eMapServiceLayerType.OrteUndGebiete
                            ' Area-and-place layers get full geometry; all other layer types
                            ' produce points only.
                            If Not GetGeometries(oData, oConfigMapServerLayer, bFlag_FillGeometries, bFlag_DrawOutlines, alstPointIconPixels, alstPointAreaPath, alstGemarkungsREGIONs, alstGemarkungsPATHs, alstTextPoints) Then Continue For
                        Case Else

                            'Else-Case: Nur Punkte zu finden
                            'liefert die Liste der angeschalteten Punkte
                            alstPointIconPixels = GetPoints(oData, oConfigMapServerLayer)
                            If alstPointIconPixels.Count = 0 Then Continue For

                            oGeometries = New List(Of NetTopologySuite.Geometries.Geometry)
                            alstPointAreaPath = New List(Of Drawing2D.GraphicsPath)
                            alstGemarkungsREGIONs = New List(Of Region)
                            alstGemarkungsPATHs = New List(Of Drawing2D.GraphicsPath)
                            alstTextPoints = New List(Of udtTextPoints)

                    End Select

                    ' Style defaults are restored for every configured layer, so built-in layers
                    ' cannot leak their colours into it.
                    oBackColor = Color.Red
                    intIconSize = 10
                    intIconBorderWidth = 2
                    intLineWidth = 2
                    intOutlineWidth = 2
                    intCaptionSize = 10
                    enCaptionStyle = FontStyle.Regular
                    intFillPercent = 100
                    strFillColor = ""
                    strOutlineColor = ""
                    strLineColor = ""
                    strIconColor = ""
                    strIconBorderColor = ""
                    strCaptionColor = ""

                    ' Icon file and style always come from the configuration, even when empty; an
                    ' empty filename leads to drawn shapes.
                    strIconFilename = oConfigMapServerLayer.IconFile
                    intIconStyle = oConfigMapServerLayer.IconStyle

                    ' A configured number is used only when greater than zero. Example: IconSize 0
                    ' keeps the default 10, IconSize 16 gives 16.
                    If oConfigMapServerLayer.IconSize > 0 Then intIconSize = oConfigMapServerLayer.IconSize
                    If oConfigMapServerLayer.IconBorderWidth > 0 Then intIconBorderWidth = oConfigMapServerLayer.IconBorderWidth
                    If oConfigMapServerLayer.LineWidth > 0 Then intLineWidth = oConfigMapServerLayer.LineWidth
                    If oConfigMapServerLayer.OutlineWidth > 0 Then intOutlineWidth = oConfigMapServerLayer.OutlineWidth
                    If oConfigMapServerLayer.CaptionSize > 0 Then intCaptionSize = oConfigMapServerLayer.CaptionSize
                    ' CaptionStyle is applied as a FontStyle value when non-zero; zero keeps
                    ' Regular.
                    If oConfigMapServerLayer.CaptionStyle > 0 Then enCaptionStyle = oConfigMapServerLayer.CaptionStyle

                    ' Colour strings are trimmed, and an empty string leaves the empty default,
                    ' which triggers the built-in colours at drawing time.
                    If oConfigMapServerLayer.FillColor.Trim <> "" Then strFillColor = oConfigMapServerLayer.FillColor.Trim
                    If oConfigMapServerLayer.OutlineColor.Trim <> "" Then strOutlineColor = oConfigMapServerLayer.OutlineColor.Trim
                    If oConfigMapServerLayer.LineColor.Trim <> "" Then strLineColor = oConfigMapServerLayer.LineColor.Trim
                    If oConfigMapServerLayer.IconColor.Trim <> "" Then strIconColor = oConfigMapServerLayer.IconColor.Trim
                    If oConfigMapServerLayer.IconBorderColor.Trim <> "" Then strIconBorderColor = oConfigMapServerLayer.IconBorderColor.Trim
                    If oConfigMapServerLayer.CaptionColor.Trim <> "" Then strCaptionColor = oConfigMapServerLayer.CaptionColor.Trim

                    ' Fill flag and fill percent are taken as they are, with no range check.
                    boolFill = oConfigMapServerLayer.Flag_Filled
                    intFillPercent = oConfigMapServerLayer.FillPercent

                    If intCaptionSize = 0 Then intCaptionSize = 10 'gegf. Defaultwerte nehmen
                    ' Drops any icon still held so the layer's own file is loaded below.
                    If Not oPointIcon Is Nothing Then
                        oPointIcon.Dispose()
                        oPointIcon = Nothing
                    End If

            End Select

            ' A getter may leave a list as Nothing; empty lists let the Count checks below simply
            ' skip drawing.
            If alstGemarkungsREGIONs Is Nothing Then alstGemarkungsREGIONs = New List(Of Region)
            If alstPointAreaPath Is Nothing Then alstPointAreaPath = New List(Of Drawing2D.GraphicsPath)
            If alstGemarkungsPATHs Is Nothing Then alstGemarkungsPATHs = New List(Of Drawing2D.GraphicsPath)
            If alstTextPoints Is Nothing Then alstTextPoints = New List(Of udtTextPoints)

            'Fügt die Fläche und Linien [bei Gemarkungen auch die Grenzen] als lokale Rechtecke in das Bild ein
            If alstGemarkungsREGIONs.Count > 0 Then  'ORTE, GEMARKUNGSGRENZEN, GEBÄUDE 

                ' Fill colour defaults to red when none is set or ConvertToRbg cannot parse it.
                oBackColor = Color.Red
                If strFillColor <> "" Then oBackColor = ConvertToRbg(strFillColor, Color.Red)
                ' Alpha is 255 × percent / 100, converted to Integer under Option Strict Off.
                ' Example: 50 gives 127.5, which rounds to 128; 100 gives 255. Values above 100
                ' give alpha above 255, and FromArgb throws for these.
                oBackColor = Color.FromArgb(255 * (intFillPercent / 100), oBackColor)
                oForeBrush = New SolidBrush(oBackColor)
                If oForeBrush Is Nothing Then Continue For

                ' Without an outline colour, the pen reuses the fill colour, including its alpha.
                If strOutlineColor <> "" Then oBackColor = ConvertToRbg(strOutlineColor, Color.Black)
                oPen = New Pen(oBackColor, intOutlineWidth)
                If oPen Is Nothing Then Continue For

                ' Regions are filled before outlines are drawn, so borders stay visible on top of
                ' the fill.
                If boolFill = True Then
                    For Each oRegion As Region In alstGemarkungsREGIONs
                        oGraphics.FillRegion(oForeBrush, oRegion)
                    Next
                End If

                ' Outline paths are drawn whether or not filling is on.
                For Each oPath As Drawing2D.GraphicsPath In alstGemarkungsPATHs
                    oGraphics.DrawPath(oPen, oPath)
                Next
                oForeBrush.Dispose()
                oPen.Dispose()

            End If

            ' Line paths use their own colour, with blue as default, and the line width instead of
            ' the outline width.
            If alstPointAreaPath.Count > 0 Then 'ORTE, GEMARKUNGSGRENZEN-LINIEN, GEBÄUDE

                oBackColor = Color.Blue
                If strLineColor <> "" Then oBackColor = ConvertToRbg(strLineColor, Color.Blue)
                oPen = New Pen(oBackColor, intLineWidth)
                If oPen Is Nothing Then Continue For

                For Each oPath As Drawing2D.GraphicsPath In alstPointAreaPath
                    oGraphics.DrawPath(oPen, oPath)
                Next
                oPen.Dispose()

            End If

            ' Icon points are drawn after areas and lines, so symbols sit on top of them.
            If alstPointIconPixels.Count > 0 Then 'Punkte als Orte, Kirchen ...     

                If strIconFilename.Trim <> "" Then               'mit Icon
                    ' A leading backslash is ensured so that plain string concatenation with the
                    ' folder forms a valid path.
                    If Not strIconFilename.StartsWith("\") Then
                        strIconFilename = "\" & strIconFilename
                    End If
                    ' The icon folder is resolved through the current HTTP context, so this code
                    ' needs to run inside a web request.
                    strIconFolder = System.Web.HttpContext.Current.Server.MapPath("~/Images/MapIcons")

                    ' A missing or unreadable file leaves oPointIcon as Nothing, and drawn shapes
                    ' are used instead.
                    If oPointIcon Is Nothing Then
                        If System.IO.File.Exists(strIconFolder & strIconFilename) Then
                            Try
                                oPointIcon = System.Drawing.Image.FromFile(strIconFolder & strIconFilename)

                                ' Stores the full path so that the extension test below reads the
                                ' loaded file.
                                strIconFilename = strIconFolder & strIconFilename

                            Catch ex As Exception
                                oPointIcon = Nothing
                            End Try
                        End If
                    End If

                End If

                'Image -> Icon -> .ico
                If Not oPointIcon Is Nothing Then
                    ' The extension decides the sizing: .ico files are scaled to intIconSize, all
                    ' other images keep their own pixel size.
                    Dim strIconExt As String = System.IO.Path.GetExtension(strIconFilename).Trim.ToLower

                    Select Case strIconExt
                        Case ".ico"
                            For Each oPoint As System.Drawing.Point In alstPointIconPixels
                                ' Centres the icon on the point. Example: size 10 at (100,50)
                                ' draws a 10×10 box from (95,45). With an odd size 7, CInt(3.5)
                                ' rounds to 4.
                                oGraphics.DrawImage(oPointIcon, oPoint.X - CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2), intIconSize, intIconSize)
                            Next
                        Case Else
                            For Each oPoint As System.Drawing.Point In alstPointIconPixels
                                ' Uses the image's own width and height, so intIconSize has no
                                ' effect here.
                                oGraphics.DrawImage(oPointIcon, oPoint.X - CInt(oPointIcon.Width / 2), oPoint.Y - CInt(oPointIcon.Height / 2), oPointIcon.Width, oPointIcon.Height)
                            Next
                    End Select

                Else

                    ' Fallback symbol: fill colour defaults to red and border colour to dark slate
                    ' grey.
                    oBackColor = Color.Red
                    If strIconColor <> "" Then oBackColor = ConvertToRbg(strIconColor, Color.Red)
                    oForeBrush = New SolidBrush(oBackColor)
                    If oForeBrush Is Nothing Then Continue For

                    oBackColor = Color.DarkSlateGray
                    If strIconBorderColor <> "" Then oBackColor = ConvertToRbg(strIconBorderColor, Color.DarkSlateGray)
                    oEndBrush = New SolidBrush(oBackColor)
                    If oEndBrush Is Nothing Then Continue For

                    oPen = New Pen(oEndBrush, intIconBorderWidth)

                    ' Integer icon style from the configuration selects the shape; unknown values
                    ' draw circles.
                    Select Case intIconStyle
                        Case clsEnums.eMapServiceIcon.Viereck
                            For Each oPoint As System.Drawing.Point In alstPointIconPixels
                                oGraphics.FillRectangle(oForeBrush, oPoint.X - CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2), intIconSize, intIconSize)
                                oGraphics.DrawRectangle(oPen, oPoint.X - CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2), intIconSize, intIconSize)
                            Next
                        ' Points at (x−h,y−h), (x,y+h), (x+h,y−h), where h = half size. Screen y
                        ' grows downwards, so the tip points down; the fourth point closes the
                        ' polygon.
                        Case clsEnums.eMapServiceIcon.Dreieck_Spitze
                            For Each oPoint As System.Drawing.Point In alstPointIconPixels
                                alstPointIconPoints.Clear()
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X - CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2)))
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X, oPoint.Y + CInt(intIconSize / 2)))
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X + CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2)))
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X - CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2)))
                                oGraphics.FillPolygon(oForeBrush, alstPointIconPoints.ToArray)
                                oGraphics.DrawPolygon(oPen, alstPointIconPoints.ToArray)
                            Next
                        ' Mirror of the previous shape: base at y+h and tip at y−h, so the
                        ' triangle points up.
                        Case clsEnums.eMapServiceIcon.Dreieck_Basis
                            For Each oPoint As System.Drawing.Point In alstPointIconPixels
                                alstPointIconPoints.Clear()
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X - CInt(intIconSize / 2), oPoint.Y + CInt(intIconSize / 2)))
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X, oPoint.Y - CInt(intIconSize / 2)))
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X + CInt(intIconSize / 2), oPoint.Y + CInt(intIconSize / 2)))
                                alstPointIconPoints.Add(New System.Drawing.Point(oPoint.X - CInt(intIconSize / 2), oPoint.Y + CInt(intIconSize / 2)))
                                oGraphics.FillPolygon(oForeBrush, alstPointIconPoints.ToArray)
                                oGraphics.DrawPolygon(oPen, alstPointIconPoints.ToArray)
                            Next
                        ' Default circle, whose bounding box is the same centred square used for
                        ' the other shapes.
                        Case Else
                            For Each oPoint As System.Drawing.Point In alstPointIconPixels
                                oGraphics.FillEllipse(oForeBrush, oPoint.X - CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2), intIconSize, intIconSize)
                                oGraphics.DrawEllipse(oPen, oPoint.X - CInt(intIconSize / 2), oPoint.Y - CInt(intIconSize / 2), intIconSize, intIconSize)
                            Next
                    End Select
                    oPen.Dispose()
                    oEndBrush.Dispose()
                    oForeBrush.Dispose()

                End If

                ' The icon is released after every layer; the next layer loads it again if needed.
                If Not oPointIcon Is Nothing Then
                    oPointIcon.Dispose()
                    oPointIcon = Nothing
                End If

            End If

            ' Captions are drawn last so that text stays above all geometry and symbols of this
            ' layer.
            If alstTextPoints.Count > 0 Then 'ORTE, GEMARKUNGSGRENZEN-BESCHRIFTUNG

                Dim oFont As System.Drawing.Font
                Dim oBrush As System.Drawing.SolidBrush
                Dim oStringFormat As System.Drawing.StringFormat
                Dim oShadowPen As Pen

                ' The font size is in points, taken from the layer style; built-in grid layers may
                ' carry over size and style from earlier layers.
                oFont = New System.Drawing.Font("Arial", intCaptionSize, enCaptionStyle)

                'Schatten für bessere Lesbarkeit auf farbigem Hintergrund
                'http://stackoverflow.com/questions/9765922/how-to-draw-a-text-with-shadow-in-gdi -> //shadow + // text
                oBrush = New System.Drawing.SolidBrush(Color.White)
                oStringFormat = New System.Drawing.StringFormat()

                oBackColor = Color.Black
                If strCaptionColor <> "" Then oBackColor = ConvertToRbg(strCaptionColor, Color.Black)
                oForeBrush = New SolidBrush(oBackColor)
                If oForeBrush Is Nothing Then Continue For

                ' The white pen outlines the caption marker, and the white brush forms the text
                ' halo.
                oShadowPen = New Pen(Color.White, 1)
                'Hinweis 1: klasse waagrecht, senkrecht zentriert
                oStringFormat.LineAlignment = StringAlignment.Center
                oStringFormat.Alignment = StringAlignment.Center

                oGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

                ' Text points without a marker position get text only.
                For Each oPointBox As clsMapService.udtTextPoints In alstTextPoints
                    If oPointBox.oPointIcon.HasValue = True Then
                        Using oIconPath As New Drawing2D.GraphicsPath
                            ' Triangle marker with its tip at the marker point and a 12-pixel base
                            ' from (x−6,y−12) to (x+6,y−12) above it, filled in the caption
                            ' colour.
                            oIconPath.AddLine(oPointBox.oPointIcon.Value, New Point(oPointBox.oPointIcon.Value.X - 6, oPointBox.oPointIcon.Value.Y - 12))
                            oIconPath.AddLine(New Point(oPointBox.oPointIcon.Value.X - 6, oPointBox.oPointIcon.Value.Y - 12), New Point(oPointBox.oPointIcon.Value.X + 6, oPointBox.oPointIcon.Value.Y - 12))
                            oIconPath.CloseFigure()
                            oGraphics.FillPath(oForeBrush, oIconPath)
                            oGraphics.DrawPath(oShadowPen, oIconPath)
                        End Using
                    End If
                    ' White copies offset by one pixel in the four diagonal directions form a halo
                    ' that keeps text readable on coloured areas.
                    oGraphics.DrawString(oPointBox.Text, oFont, oBrush, CType(oPointBox.oPoint.X - 1, Single), CType(oPointBox.oPoint.Y - 1, Single), oStringFormat)
                    oGraphics.DrawString(oPointBox.Text, oFont, oBrush, CType(oPointBox.oPoint.X - 1, Single), CType(oPointBox.oPoint.Y + 1, Single), oStringFormat)
                    oGraphics.DrawString(oPointBox.Text, oFont, oBrush, CType(oPointBox.oPoint.X + 1, Single), CType(oPointBox.oPoint.Y + 1, Single), oStringFormat)
                    oGraphics.DrawString(oPointBox.Text, oFont, oBrush, CType(oPointBox.oPoint.X + 1, Single), CType(oPointBox.oPoint.Y - 1, Single), oStringFormat)

                    ' The coloured text is drawn last and unshifted, so it sits exactly on the
                    ' anchor, on top of the halo.
                    oGraphics.DrawString(oPointBox.Text, oFont, oForeBrush, oPointBox.oPoint, oStringFormat)

                Next
                oShadowPen.Dispose()
                oForeBrush.Dispose()
                oStringFormat.Dispose()
                oBrush.Dispose()
                oFont.Dispose()

            End If

        Next

        ' Only the Graphics object is released; the bitmap is handed to the caller, who must
        ' dispose it.
        oGraphics.Dispose()
        GetWMSMap = oBitmap

    End Function
#End Region


End Class
