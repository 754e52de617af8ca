' Describes one WMS service and fetches its map images and point queries. The configuration
' properties feed BaseRequest, LayerList and BBox, which build the GetMap and GetFeatureInfo URLs.
' SetArea converts a requested extent into the service's own SRS and keeps it in _ImageExtent. It
' then downloads the image through Download and caches the image, the error text and the last URL.
' GetFeatureInfoData and the lazy Image getter reuse that stored extent, so SetSize and SetArea
' must come before them. FromFile and ToFile read and write the same flat XML element set.
Imports System.Drawing
Imports System.Net
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Ein WMS-Dienst (OGC Web Map Service 1.1.1): Basis-URL, Ebene, Bezugssystem und Bildgrösse.
''' SetArea holt das Kartenbild per GetMap, GetFeatureInfoData fragt einen Bildpunkt per GetFeatureInfo ab.
''' Gespeichert wird er als .mwsx-Datei (XML) oder als Zeile von tblConfigWMS.
''' </summary>
Partial Public Class clsWMSService

    Public Enum eLayerType
        None = 0
        Hintergrundkarten = 1
        WMS = 2
        WMTSBaseLayer = 3
        WMTSOverlay = 4
        Beobachtungen = 5
        OrteUndGebiete = 6
        CustomWMS = 7
        DefaultDeutschland = 8
        DGK5Deutschland = 9
        TKDeutschland = 10
        WMS_Bundesland = 11
        ''' <summary>
        ''' Aliases share values with the primary members, so for example Overlay and
        ''' Ueberlagerungslayer compare equal. ToFile stores the integer, so the choice of alias is
        ''' never persisted.
        ''' </summary>
        Background = Hintergrundkarten
        Basislayer = WMTSBaseLayer
        WebTileKarte_Layer = WMTSBaseLayer
        WebTileService = WMTSBaseLayer
        Ueberlagerungslayer = WMTSOverlay
        Overlay = WMTSOverlay
        Overlays = WMTSOverlay
        Kartendienst = WMS
        ebbWMS = WMS
        Vector = WMS
        PublicServices = WMS
    End Enum

    ''' <summary>
    ''' With PasswordProtected, both Download and the Capabilities property attach a
    ''' NetworkCredential built from UsernameIntern and PasswordIntern.
    ''' </summary>
    Public Enum eAuthType
        None = 0
        PasswordProtected = 1
    End Enum

    Public Property GUID_WMS As String = ""
    Public Property Titel As String = ""
    Public Property BasisURL As String = ""
    Public Property Layer As String = ""
    Public Property Styles As String = ""
    Public Property Format As String = "image/png"
    Public Property Group As String = ""
    Public Property Copyright As String = ""
    Public Property InfoText As String = ""
    Public Property Bundesland As eBundeslaender = eBundeslaender.Deutschland
    Public Property LayerType As eLayerType = eLayerType.WMS
    Public Property AuthType As eAuthType = eAuthType.None
    Public Property Username As String = ""
    Public Property Password As String = ""
    Public Property Transparent As Integer = 0
    ''' <summary>
    ''' Only UseTransparent adds TRANSPARENT=TRUE to GetMap; in this class Transparent is just read
    ''' from and written to the file.
    ''' </summary>
    Public Property UseTransparent As Boolean = False
    Public Property MergeLayers As String = ""
    Public Property MergeLayersTransparent As Integer = 0
    Public Property ScaleHint_Min As Double = 0
    Public Property ScaleHint_Max As Double = 0
    ''' <summary>
    ''' Service area in WGS84 degrees; ServiceExtentWGS84 and ServiceExtent (after reprojection) are
    ''' derived from these four values.
    ''' </summary>
    Public Property xMinWGS84 As Double = 0
    Public Property yMinWGS84 As Double = 0
    Public Property xMaxWGS84 As Double = 0
    Public Property yMaxWGS84 As Double = 0
    Public Property Proxy As clsProxyProperties = Nothing
    ''' <summary>Deckkraft des Dienstes als Bruchteil (0 bis 1).</summary>
    Public Property Opacity As Double = 1
    Public Property ID_Sort As Integer = 0
    Public Property Abstract As String = ""
    Public Property Fees As String = ""
    Public Property AccessConstraints As String = ""
    Public Property AllSRS As String = ""
    Public Property AllFormat As String = ""

    ''' <summary>Benutzername für die Anmeldung am Dienst.</summary>
    Public ReadOnly Property UsernameIntern As String
        Get
            Return If(Username, "").Trim
        End Get
    End Property

    ''' <summary>Password wird verschlüsselt gespeichert; dies ist das entschlüsselte Kennwort.</summary>
    Public ReadOnly Property PasswordIntern As String
        Get
            ' A decryption failure yields an empty password rather than an exception, so a damaged
            ' stored value results in empty credentials.
            If If(Password, "").Trim = "" Then Return ""
            Try
                Return NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt(Password.Trim)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Image state written by SetArea and ClearImage: _ImageExtent is always in the service SRS,
    ''' and a non-empty _ImageErrorText marks the last fetch as failed.
    ''' </summary>
    Private _SRS As String = "EPSG:4326"
    Private _Width As Integer = 256
    Private _Height As Integer = 256
    Private _Image As Image = Nothing
    Private _ImageExtent As DotSpatial.Data.Extent = Nothing
    Private _ImageErrorText As String = ""
    Private _LastURL As String = ""

    Public Sub New()
    End Sub

    Public Sub New(FileName As String)
        ' Loads the XML file immediately, so a missing or malformed file makes the constructor
        ' throw.
        FromFile(FileName)
    End Sub

    ''' <summary>Bezugssystem als "EPSG:n".</summary>
    Public Property SRS As String
        Get
            Return _SRS
        End Get
        Set(value As String)
            _SRS = If(value, "").Trim
        End Set
    End Property

    ''' <summary>EPSG-Code aus SRS ("EPSG:25832" oder "25832"), sonst 0.</summary>
    Public Property EPSG As Integer
        Get
            Dim s As String = _SRS
            ' Example: "epsg:25832" becomes "25832", which parses to 25832. "CRS:84" does not
            ' parse and gives 0, which the rest of the class treats as having no usable code.
            If s.ToUpper.StartsWith("EPSG:") Then s = s.Substring(5)
            Dim n As Integer
            If Integer.TryParse(s.Trim, n) Then Return n
            Return 0
        End Get
        Set(value As Integer)
            _SRS = "EPSG:" & value.ToString
        End Set
    End Property

    Public ReadOnly Property PROJ4 As String
        Get
            ' EPSG 0 gives an empty string rather than a lookup.
            If EPSG = 0 Then Return ""
            Return New clsCoordinateSystems().GetProj4String(EPSG)
        End Get
    End Property

    Public ReadOnly Property PROJ As String
        Get
            Return PROJ4
        End Get
    End Property

    ''' <summary>Schlüssel des Dienstes: URL und Ebene.</summary>
    Public ReadOnly Property Key As String
        Get
            ' Upper-casing means that URLs or layer names differing only in case produce the same
            ' key.
            Return If(BasisURL, "").Trim.ToUpper & "|" & If(Layer, "").Trim.ToUpper
        End Get
    End Property

    Public ReadOnly Property Width As Integer
        Get
            Return _Width
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            Return _Height
        End Get
    End Property

    Public ReadOnly Property LastURL As String
        Get
            Return _LastURL
        End Get
    End Property

    Public ReadOnly Property ImageErrorText As String
        Get
            Return _ImageErrorText
        End Get
    End Property

    Public ReadOnly Property Image As Image
        Get
            ' An area set without loading (SetArea with LoadImage False) is fetched on the first read.
            If _Image Is Nothing AndAlso _ImageErrorText = "" AndAlso _ImageExtent IsNot Nothing Then SetArea(_ImageExtent, PROJ4)
            Return _Image
        End Get
    End Property

    Public ReadOnly Property ImageValid As Boolean
        Get
            Return _Image IsNot Nothing AndAlso _ImageErrorText = ""
        End Get
    End Property

    ''' <summary>Holt ein Probebild über das ganze Gebiet des Dienstes (WGS84-Gebiet im Dienstsystem); Nothing, wenn keins kommt.</summary>
    Public ReadOnly Property ImageTest As Image
        Get
            ' This replaces the current extent, image and LastURL with those of the whole service
            ' area.
            SetArea(ServiceExtent, PROJ4)
            Return _Image
        End Get
    End Property

    Public ReadOnly Property ImageExtent As DotSpatial.Data.Extent
        Get
            Return _ImageExtent
        End Get
    End Property

    ''' <summary>Gebiet des Dienstes in WGS84.</summary>
    Public ReadOnly Property ServiceExtentWGS84 As Ausdehnung
        Get
            Return New Ausdehnung(xMinWGS84, yMinWGS84, xMaxWGS84, yMaxWGS84)
        End Get
    End Property

    ''' <summary>Gebiet des Dienstes in seinem eigenen Koordinatensystem (SRS), aus dem WGS84-Gebiet umgerechnet.</summary>
    Public ReadOnly Property ServiceExtent As DotSpatial.Data.Extent
        Get
            ' All four corners are projected, because a WGS84 rectangle is generally not
            ' axis-aligned in a projected system. ReprojectPoints changes xy in place, and the
            ' fourth array gives the four points zero heights.
            Dim xy As Double() = {xMinWGS84, yMinWGS84, xMaxWGS84, yMinWGS84, xMaxWGS84, yMaxWGS84, xMinWGS84, yMaxWGS84}
            Dim oCS As New clsCoordinateSystems
            If EPSG <> 4326 AndAlso EPSG > 0 Then
                DotSpatial.Projections.Reproject.ReprojectPoints(xy, New Double(3) {}, oCS.GetProjectionInfo(4326), oCS.GetProjectionInfo(EPSG), 0, 4)
            End If
            ' Min/max taken over the corners on each side: left from corners 0 and 3, bottom from
            ' corners 0 and 1, right from 1 and 2, top from 2 and 3.
            Return New DotSpatial.Data.Extent(Math.Min(xy(0), xy(6)), Math.Min(xy(1), xy(3)), Math.Max(xy(2), xy(4)), Math.Max(xy(5), xy(7)))
        End Get
    End Property

    ''' <summary>Anderer Name des Infotexts.</summary>
    Public Property Info As String
        Get
            Return InfoText
        End Get
        Set(value As String)
            InfoText = value
        End Set
    End Property

    ''' <summary>Massstabszahl des aktuellen Bildes (0,28 mm je Pixel, wie WMS 1.3 rechnet).</summary>
    Public ReadOnly Property ScaleHint_Image As Double
        Get
            If _ImageExtent Is Nothing OrElse _Width <= 0 Then Return 0
            Dim dMeter As Double = _ImageExtent.MaxX - _ImageExtent.MinX
            ' For non-metric systems, degrees are converted using 111320 m per degree scaled by
            ' the cosine of the mid latitude. Example: 0.01° wide at latitude 0 is 1113.2 m; over
            ' 256 pixels this gives 1113.2 / 256 / 0.00028 ≈ 15530.
            If Not New clsCoordinateSystems().IsMetrisch(EPSG) Then dMeter = dMeter * 111320.0 * Math.Cos((_ImageExtent.MinY + _ImageExtent.MaxY) / 2 * Math.PI / 180)
            Return dMeter / _Width / 0.00028
        End Get
    End Property

    Public Sub SetSize(Width As Integer, Height As Integer)
        ' Clamping to at least 1 keeps WIDTH and HEIGHT valid in requests and avoids dividing by
        ' zero in ScaleHint_Image.
        _Width = Math.Max(1, Width)
        _Height = Math.Max(1, Height)
    End Sub

    Public Sub ClearImage()
        ' The old bitmap is disposed here, so callers must not keep using an Image they read
        ' earlier.
        If _Image IsNot Nothing Then _Image.Dispose()
        _Image = Nothing
        _ImageErrorText = ""
    End Sub

    Public Function SetArea(Area As Ausdehnung, Proj4 As String, Optional LoadImage As Boolean = True) As Boolean
        Return SetArea(New DotSpatial.Data.Extent(Area.MinX, Area.MinY, Area.MaxX, Area.MaxY), Proj4, LoadImage)
    End Function

    ''' <summary>
    ''' Setzt den Ausschnitt (in Proj4, wird ins Dienstsystem umgerechnet) und holt das Bild per GetMap.
    ''' </summary>
    Public Function SetArea(Area As DotSpatial.Data.Extent, Proj4 As String, Optional LoadImage As Boolean = True) As Boolean
        ' The image is cleared first so a failed call cannot leave a previous image looking valid.
        ClearImage()
        Dim xMin As Double = Area.MinX, yMin As Double = Area.MinY, xMax As Double = Area.MaxX, yMax As Double = Area.MaxY
        ' An empty Proj4 means the area is already in the service system. Otherwise the EPSG code
        ' is derived from the string.
        Dim nQuelle As Integer = If(Proj4 Is Nothing OrElse Proj4.Trim = "", EPSG, New clsCoordinateSystems().GetEPSGFromProj4String(Proj4))
        If nQuelle <> EPSG AndAlso EPSG <> 0 Then
            Dim oProj As New clsProjection
            Dim bOk As Boolean
            ' When the source string maps to no EPSG code, both points are projected directly with
            ' the two Proj4 strings.
            If nQuelle <> 0 Then
                ' Only two corners are projected; the min/max step below orders them again in case
                ' the projection swaps them.
                bOk = oProj.ProjectPoint(xMin, yMin, nQuelle, EPSG) AndAlso oProj.ProjectPoint(xMax, yMax, nQuelle, EPSG)
            Else
                bOk = oProj.ProjectPoint(xMin, yMin, Proj4, PROJ4) AndAlso oProj.ProjectPoint(xMax, yMax, Proj4, PROJ4)
            End If
            If Not bOk Then
                _ImageErrorText = "Der Ausschnitt lässt sich nicht nach " & SRS & " umrechnen."
                Return False
            End If
        End If
        ' The normalised extent is stored before any download, so it is available for a later lazy
        ' fetch even when LoadImage is False.
        _ImageExtent = New DotSpatial.Data.Extent(Math.Min(xMin, xMax), Math.Min(yMin, yMax), Math.Max(xMin, xMax), Math.Max(yMin, yMax))
        _LastURL = GetMapURL(_ImageExtent)
        If Not LoadImage Then Return True
        Try
            Dim bytes As Byte() = Download(_LastURL)
            Using ms As New IO.MemoryStream(bytes)
                ' A copy is made because a GDI+ image loaded from a stream needs that stream to
                ' stay open, and the MemoryStream is closed at End Using.
                _Image = New Bitmap(Image.FromStream(ms))
            End Using
            Return True
        Catch ex As Exception
            ' This also receives the service's XML error text that Download raises for GetMap
            ' answers.
            _ImageErrorText = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>Die GetMap-Anfrage für einen Ausschnitt im Dienstsystem.</summary>
    Public Function GetMapURL(Extent As DotSpatial.Data.Extent) As String
        Dim sb As New System.Text.StringBuilder(BaseRequest("GetMap"))
        sb.Append("&LAYERS=").Append(Uri.EscapeDataString(LayerList()))
        sb.Append("&STYLES=").Append(Uri.EscapeDataString(If(Styles, "")))
        sb.Append("&SRS=").Append(Uri.EscapeDataString(SRS))
        sb.Append("&BBOX=").Append(BBox(Extent))
        sb.Append("&WIDTH=").Append(_Width).Append("&HEIGHT=").Append(_Height)
        sb.Append("&FORMAT=").Append(Uri.EscapeDataString(If(Format, "image/png")))
        If UseTransparent Then sb.Append("&TRANSPARENT=TRUE")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Fragt den Bildpunkt (X, Y) des zuletzt geholten Bildes per GetFeatureInfo ab. Eine XML-Antwort mit
    ''' Attributen wird zur DataTable (eine Zeile je Objekt), jede andere nichtleere Antwort bleibt Text.
    ''' </summary>
    Public Function GetFeatureInfoData(X As Integer, Y As Integer) As Object
        ' Without a prior SetArea there is no pixel grid to query.
        If _ImageExtent Is Nothing Then Return Nothing
        Dim sb As New System.Text.StringBuilder(BaseRequest("GetFeatureInfo"))
        sb.Append("&LAYERS=").Append(Uri.EscapeDataString(LayerList()))
        sb.Append("&QUERY_LAYERS=").Append(Uri.EscapeDataString(LayerList()))
        sb.Append("&STYLES=").Append(Uri.EscapeDataString(If(Styles, "")))
        sb.Append("&SRS=").Append(Uri.EscapeDataString(SRS))
        ' The request repeats the last image's BBOX, WIDTH and HEIGHT, so X and Y refer to that
        ' image only if SetSize has not been called since.
        sb.Append("&BBOX=").Append(BBox(_ImageExtent))
        sb.Append("&WIDTH=").Append(_Width).Append("&HEIGHT=").Append(_Height)
        sb.Append("&FORMAT=").Append(Uri.EscapeDataString(If(Format, "image/png")))
        sb.Append("&INFO_FORMAT=").Append(Uri.EscapeDataString("application/vnd.ogc.gml"))
        sb.Append("&X=").Append(X).Append("&Y=").Append(Y)
        ' This overwrites LastURL, so afterwards it no longer holds the GetMap URL.
        _LastURL = sb.ToString
        Dim sText As String
        Try
            sText = System.Text.Encoding.UTF8.GetString(Download(_LastURL)).Trim
        Catch ex As Exception
            Return Nothing
        End Try
        If sText = "" Then Return Nothing
        Try
            Dim oDoc As New Xml.XmlDocument
            oDoc.LoadXml(sText)
            Dim oTable As New DataTable(Layer)
            ' Selects elements that have at least one leaf child and no child with children of its
            ' own. Example: <Feature><name>A</name><typ>B</typ></Feature> becomes one row with
            ' columns name and typ.
            For Each oNode As Xml.XmlNode In oDoc.SelectNodes("//*[*[not(*)] and not(*[*])]")
                Dim oRow As DataRow = oTable.NewRow
                For Each oChild As Xml.XmlNode In oNode.ChildNodes
                    If oChild.NodeType <> Xml.XmlNodeType.Element Then Continue For
                    ' Columns are added as they are met, so rows added earlier get no value in
                    ' columns that first appear later.
                    If Not oTable.Columns.Contains(oChild.LocalName) Then oTable.Columns.Add(oChild.LocalName, GetType(String))
                    oRow(oChild.LocalName) = oChild.InnerText
                Next
                oTable.Rows.Add(oRow)
            Next
            If oTable.Rows.Count > 0 Then Return oTable
            ' Well-formed XML without such elements gives Nothing.
            Return Nothing
        Catch ex As Xml.XmlException
            ' Any non-XML reply, such as plain text or HTML, is returned unchanged as a string.
            Return sText
        End Try
    End Function

    ''' <summary>
    ''' Rechnet eine Ausdehnung aus EPSG nach WGS84 um (in place). Grund erhält den Fehler.
    ''' </summary>
    Public Shared Function RechneAusdehnungNachWGS84(ByRef xMin As Double, ByRef yMin As Double, ByRef xMax As Double, ByRef yMax As Double, EPSG As Integer, ByRef Grund As String) As Boolean
        Grund = ""
        ' WGS84 input is returned unchanged with success.
        If EPSG = 4326 Then Return True
        If EPSG = 0 Then
            Grund = "Kein Bezugssystem."
            Return False
        End If
        Dim oProj As New clsProjection
        If Not oProj.ProjectPoint(xMin, yMin, EPSG, 4326) OrElse Not oProj.ProjectPoint(xMax, yMax, EPSG, 4326) Then
            Grund = "EPSG " & EPSG.ToString & " lässt sich nicht nach WGS84 umrechnen."
            Return False
        End If
        Return True
    End Function

    Public Sub FromFile(FileName As String)
        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(FileName)
        ConfigFile = FileName
        Dim oRoot As Xml.XmlNode = oDoc.DocumentElement
        Dim V = Function(sName As String) As String
                    Dim n As Xml.XmlNode = oRoot.SelectSingleNode(sName)
                    Return If(n Is Nothing, "", n.InnerText)
                End Function
        Dim D = Function(sName As String) As Double
                    Dim d1 As Double
                    ' Numbers are parsed with the invariant culture, matching ToFile. A missing or
                    ' unparsable element gives 0.
                    Double.TryParse(V(sName), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d1)
                    Return d1
                End Function
        Dim I = Function(sName As String) As Integer
                    Dim n As Integer
                    ' Integers are parsed with the current culture, but ToFile writes them without
                    ' group separators.
                    Integer.TryParse(V(sName), n)
                    Return n
                End Function
        GUID_WMS = V("GUID_WMS") : Titel = V("Titel") : BasisURL = V("BasisURL") : Layer = V("Layer")
        Styles = V("Styles") : Format = V("Format") : SRS = V("SRS") : Group = V("Group")
        Copyright = V("Copyright") : InfoText = V("InfoText")
        Username = V("Username") : Password = V("Password")
        MergeLayers = V("MergeLayers") : MergeLayersTransparent = I("MergeLayersTransparent")
        ' Accepts "true" in any case or "1". ToFile writes the Boolean as "true" or "false".
        Transparent = I("Transparent") : UseTransparent = (V("UseTransparent").ToLower = "true" OrElse V("UseTransparent") = "1")
        ' Zero or missing keeps the default eBundeslaender.Deutschland.
        If I("Bundesland") <> 0 Then Bundesland = CType(I("Bundesland"), eBundeslaender)
        ' Unlike Bundesland, a missing LayerType becomes 0 (None) rather than keeping the WMS
        ' default.
        LayerType = CType(I("LayerType"), eLayerType) : AuthType = CType(I("AuthType"), eAuthType)
        ScaleHint_Min = D("ScaleHint_Min") : ScaleHint_Max = D("ScaleHint_Max")
        xMinWGS84 = D("xMinWGS84") : yMinWGS84 = D("yMinWGS84") : xMaxWGS84 = D("xMaxWGS84") : yMaxWGS84 = D("yMaxWGS84")
        ' Checked separately because D would return 0, making a file without Opacity fully
        ' transparent instead of keeping 1.
        If V("Opacity") <> "" Then Opacity = D("Opacity")
        ID_Sort = I("ID_Sort")
    End Sub

    Public Sub ToFile(FileName As String)
        Dim ci = Globalization.CultureInfo.InvariantCulture
        Dim oRoot As New XElement("WMSService",
            New XElement("GUID_WMS", GUID_WMS), New XElement("Titel", Titel), New XElement("BasisURL", BasisURL),
            New XElement("Layer", Layer), New XElement("Styles", Styles), New XElement("Format", Format),
            New XElement("SRS", SRS), New XElement("Group", Group), New XElement("Copyright", Copyright),
            New XElement("InfoText", InfoText), New XElement("Username", Username), New XElement("Password", Password),
            New XElement("MergeLayers", MergeLayers), New XElement("MergeLayersTransparent", MergeLayersTransparent),
            New XElement("Transparent", Transparent), New XElement("UseTransparent", UseTransparent),
            New XElement("Bundesland", CInt(Bundesland)), New XElement("LayerType", CInt(LayerType)),
            New XElement("AuthType", CInt(AuthType)),
            New XElement("ScaleHint_Min", ScaleHint_Min.ToString(ci)), New XElement("ScaleHint_Max", ScaleHint_Max.ToString(ci)),
            New XElement("xMinWGS84", xMinWGS84.ToString(ci)), New XElement("yMinWGS84", yMinWGS84.ToString(ci)),
            New XElement("xMaxWGS84", xMaxWGS84.ToString(ci)), New XElement("yMaxWGS84", yMaxWGS84.ToString(ci)),
            New XElement("Opacity", Opacity.ToString(ci)), New XElement("ID_Sort", ID_Sort))
        oRoot.Save(FileName)
    End Sub

    Public Overrides Function ToString() As String
        ' An empty title falls back to the layer name.
        Return If(Titel <> "", Titel, Layer)
    End Function

    Private Function LayerList() As String
        If If(MergeLayers, "").Trim = "" Then Return If(Layer, "")
        ' Example: Layer "a" with MergeLayers " b,c " gives "a,b,c", which is sent as one LAYERS
        ' value.
        Return If(Layer, "") & "," & MergeLayers.Trim
    End Function

    Private Function BaseRequest(sRequest As String) As String
        Dim sURL As String = If(BasisURL, "").Trim
        If Not sURL.Contains("?") Then
            sURL &= "?"
        ElseIf Not (sURL.EndsWith("?") OrElse sURL.EndsWith("&")) Then
            sURL &= "&"
        End If
        Return sURL & "SERVICE=WMS&VERSION=1.1.1&REQUEST=" & sRequest
    End Function

    Private Shared Function BBox(e As DotSpatial.Data.Extent) As String
        Dim ci = Globalization.CultureInfo.InvariantCulture
        ' The "R" format with the invariant culture keeps full precision and a decimal point,
        ' whatever the machine's locale.
        Return e.MinX.ToString("R", ci) & "," & e.MinY.ToString("R", ci) & "," & e.MaxX.ToString("R", ci) & "," & e.MaxY.ToString("R", ci)
    End Function

    Private Function Download(sURL As String) As Byte()
        Using oClient As New WebClient
            If Proxy IsNot Nothing AndAlso If(Proxy.URL, "").Trim <> "" Then
                Dim oProxy As New WebProxy(Proxy.URL, Proxy.Port)
                If If(Proxy.UserName, "") <> "" Then oProxy.Credentials = New NetworkCredential(Proxy.UserName, Proxy.Password)
                oClient.Proxy = oProxy
            End If
            If AuthType = eAuthType.PasswordProtected Then oClient.Credentials = New NetworkCredential(UsernameIntern, PasswordIntern)
            Dim bytes As Byte() = oClient.DownloadData(sURL)
            Dim sType As String = If(oClient.ResponseHeaders?("Content-Type"), "")
            ' A WMS reports GetMap errors as an XML document. Raising that body as an exception
            ' lets SetArea store it as ImageErrorText instead of failing to decode it as an image.
            ' GetFeatureInfo replies pass through, because their URL has no REQUEST=GetMap.
            If sType.Contains("xml") AndAlso sURL.Contains("REQUEST=GetMap") Then
                Throw New WebException(System.Text.Encoding.UTF8.GetString(bytes))
            End If
            Return bytes
        End Using
    End Function

End Class
