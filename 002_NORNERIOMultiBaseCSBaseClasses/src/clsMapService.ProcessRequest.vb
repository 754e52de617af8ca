' Handles one HTTP request to a WMS/WFS map endpoint and writes an XML document, a PNG image or
' text as the response. Control runs from request context and configuration, through header
' credentials and query parameters gathered into one upper-case dictionary, to service and request
' resolution, IP checks for the service and per layer, parameter validation and SQL WHERE-fragment
' building, and finally a dispatch that calls one of the class's Get* builders. Every builder
' receives the same clsMapRequestData and clsConfigMapServer pair filled in by the earlier steps,
' so those steps must run first. The Finally block closes each layer connection and disposes the
' configuration on every exit path, including early error returns.
Imports System.Web
Imports System.Drawing.Imaging
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsMapService

    ''' <summary>
    ''' Entry point for a request. The response is written either through ReturnError or through one
    ''' of the Get* builders; several invalid inputs end the method with no body at all. Unsupported
    ''' REQUEST values such as "Foo" pass both Select Case blocks untouched and produce an empty
    ''' response.
    ''' </summary>
    Public Sub ProcessRequest(context As HttpContext)
        Dim MapRequestData As clsMapRequestData = Nothing
        Dim ConfigMapServer As clsConfigMapServer = Nothing
        Dim ConfigMapServerLayer As clsConfigMapServerLayer = Nothing
        ' Filled first with upper-cased request headers, then cleared and filled again with
        ' upper-cased query parameters. From that point on every parameter lookup in the method is
        ' a case-insensitive key match against upper-case names.
        Dim HeaderStringList As New Dictionary(Of String, String)
        Dim sValue As String = ""
        Dim iFL As Integer = 0
        Dim arrValues() As String
        Dim IPValid As Boolean = False
        ' Holds the image from GetWMSMap or GetWMSLegendGraphic so that the Finally block can
        ' dispose it even when saving fails part way.
        Dim Result As Image = Nothing
        Dim XMLResult As Xml.XmlDocument
        Dim TextResult As String
        ' Collects the bounding-box overlap condition that ends up, unchanged, in all three
        ' WhereClauseOrte_* strings.
        Dim sbIPAnfang As New Text.StringBuilder
        ' Set only from a raw substring match on the query string. It only suppresses request
        ' logging, so legend requests are never written to the log file.
        Dim IsGetLegend As Boolean = False
        Dim LayerGuidn As String = ""

        Try
            MapRequestData = New clsMapRequestData
            MapRequestData.QueryString = context.Request.QueryString.ToString()
            MapRequestData.IPAdress = context.Request.UserHostAddress
            sValue = HttpContext.Current.Request.Url.AbsoluteUri.Trim()
            iFL = sValue.ToLower().IndexOf("MapService.ashx".ToLower())
            MapRequestData.BasisURL = HttpContext.Current.Request.Url.AbsoluteUri.Trim().Substring(0, iFL) & "MapService.ashx"
            MapRequestData.PhysicalPath = HttpContext.Current.Request.PhysicalApplicationPath.Trim()
            ' A trailing backslash is enforced so that the relative paths "Config\Data\..." and
            ' "Logs\" appended later form valid file paths.
            If MapRequestData.PhysicalPath.EndsWith("\") = False Then
                MapRequestData.PhysicalPath = MapRequestData.PhysicalPath & "\"
            End If

            If context.Request.QueryString.ToString().ToLower().Contains("REQUEST=GetLegendGraphic".ToLower()) = True Then
                IsGetLegend = True
            End If

            ConfigMapServer = New clsConfigMapServer
            ' The configuration is loaded before any validation because the logging flag, IP
            ' lists, layer list and connection string all come from it.
            ConfigMapServer.FromXML(MapRequestData.PhysicalPath & "Config\Data\ConfigMapServer.xml")
            If ConfigMapServer.LogQuerys = True AndAlso IsGetLegend = False Then
                ' Logging happens only when the Logs folder already exists; the folder is never
                ' created here. Each day writes to its own file named by the local date, for
                ' example "2024-05-01_Requests.txt", and each line holds "ip| url".
                If System.IO.Directory.Exists(MapRequestData.PhysicalPath & "Logs") = True Then
                    sValue = MapRequestData.IPAdress & "| " & HttpContext.Current.Request.Url.AbsoluteUri.Trim()
                    LogToFile(sValue, MapRequestData.PhysicalPath & "Logs\" & Now.ToString("yyyy-MM-dd") & "_Requests.txt")
                End If
            End If


            ' Header names are upper-cased, and only the first of several names that differ only
            ' in case is kept. This lets the lookup of "AUTHORIZATION" match whatever casing the
            ' client sent.
            For Each sKey As String In HttpContext.Current.Request.Headers.Keys
                If sKey Is Nothing Then Continue For
                If HeaderStringList.ContainsKey(sKey.ToUpper()) Then Continue For
                HeaderStringList.Add(sKey.ToUpper(), HttpContext.Current.Request.Headers.Item(sKey))
            Next
            sValue = ""
            If HeaderStringList.ContainsKey("AUTHORIZATION") = True Then
                sValue = HeaderStringList("AUTHORIZATION")
            End If
            ' Only the Basic scheme is read. The part after "basic " is Base64-decoded as ASCII
            ' and split on ":". A decoded "u:p" yields user "u" and password "p". A value with
            ' more or fewer than one colon leaves both credentials unset. Invalid Base64 throws,
            ' and the outer Catch handles it.
            If sValue.Trim() <> "" Then
                If sValue.ToLower.StartsWith("basic ") = True Then
                    sValue = sValue.Substring(6)
                    Dim CredentialsAsBytes As Byte() = Convert.FromBase64String(sValue)
                    sValue = System.Text.ASCIIEncoding.ASCII.GetString(CredentialsAsBytes)
                    arrValues = sValue.Split(":")
                    If arrValues.Length = 2 Then
                        MapRequestData.Credentials_Username = arrValues(0).Trim()
                        MapRequestData.Credentials_Password = arrValues(1).Trim()
                    End If
                End If
            End If
            HeaderStringList.Clear()

            ' QueryString joins repeated values of the same key with commas, so
            ' "SERVICE=WMS&SERVICE=WMS" arrives as "WMS,WMS". The SERVICE case below folds that
            ' doubled form back to a single name; other parameters keep the joined text.
            For Each sKey In context.Request.QueryString.AllKeys
                If sKey Is Nothing Then Continue For
                If HeaderStringList.ContainsKey(sKey.ToUpper()) Then Continue For
                sValue = context.Request.QueryString(sKey)

                Select Case sKey.ToUpper()
                    Case "SERVICE"
                        If sValue.Trim().ToUpper() = "WMS,WMS" Then sValue = "WMS"
                        If sValue.Trim().ToUpper() = "WFS,WFS" Then sValue = "WFS"
                End Select
                HeaderStringList.Add(sKey.ToUpper(), sValue)
            Next

            ' Without an explicit SERVICE, it is inferred from REQUEST. GetMap, GetFeatureInfo and
            ' GetLegendGraphic imply WMS; DescribeFeatureType and GetFeature imply WFS.
            ' GetCapabilities cannot be inferred, so such a request still fails with the
            ' missing-SERVICE error below.
            If HeaderStringList.ContainsKey("SERVICE") = False Then
                If HeaderStringList.ContainsKey("REQUEST") = True Then
                    sValue = ""
                    Select Case HeaderStringList("REQUEST").Trim.ToUpper()
                        Case "GetMap".ToUpper()
                            sValue = "WMS"
                        Case "GetFeatureInfo".ToUpper()
                            sValue = "WMS"
                        Case "GetLegendGraphic".ToUpper()
                            sValue = "WMS"
                        Case "DescribeFeatureType".ToUpper()
                            sValue = "WFS"
                        Case "GetFeature".ToUpper()
                            sValue = "WFS"
                    End Select
                    If sValue.Trim() <> "" Then
                        HeaderStringList.Add("SERVICE", sValue)
                    End If
                End If
            End If

            If HeaderStringList.ContainsKey("SERVICE") = True Then MapRequestData.Service = HeaderStringList("SERVICE").Trim.ToUpper
            ' WMS and WFS fall through to the next step. An empty Service value gets the "Missing"
            ' error, and anything else gets the "Invalid" error, both ending the request.
            Select Case MapRequestData.Service.Trim.ToUpper
                Case "WMS"
                Case "WFS"
                Case ""
                    ReturnError("Missing SERVICE parameter. Possibilities are {WMS|WFS}", context)
                    Exit Sub
                Case Else
                    ReturnError("Invalid SERVICE parameter. Possibilities are {WMS|WFS}", context)
                    Exit Sub
            End Select

            ' Because Service is by now WMS or WFS, a missing REQUEST always ends the method here.
            ' The dictionary read on the next line therefore always finds the key.
            If HeaderStringList.ContainsKey("REQUEST") = False Then
                Select Case MapRequestData.Service
                    Case "WMS"
                        ReturnError("Missing mandatory REQUEST parameter. Possibilities are {GetCapabilities|GetMap|GetFeatureInfo|GetLegendGraphic}", context)
                        Exit Sub
                    Case "WFS"
                        ReturnError("Missing mandatory REQUEST parameter. Possibilities are {GetCapabilities|DescribeFeatureType|GetFeature}", context)
                        Exit Sub
                End Select
            End If
            MapRequestData.Request = HeaderStringList("REQUEST").Trim.ToUpper

            ' A missing configuration file stops the request before any configuration value is
            ' copied into the request data.
            If IO.File.Exists(MapRequestData.PhysicalPath & "Config\Data\ConfigMapServer.xml") = False Then
                ReturnError("Invalid SERVICE Configuration.", context)
                Exit Sub
            End If
            MapRequestData.ID_Bundesland = ConfigMapServer.ID_Bundesland
            MapRequestData.IDsSensitiveSpecies = ConfigMapServer.IDs_SensitiveSpecies
            MapRequestData.ConnectionString_GeoItems = ConfigMapServer.ConnectionStringGeoItems

            If HeaderStringList.ContainsKey("SYSTEMCODE") = True Then MapRequestData.SystemCode = HeaderStringList("SYSTEMCODE")

            ' The numeric filters ID_ART, ID_KATEGORIE, ID_GRUPPE and ID_ORTSTYP are taken only
            ' when IsNumeric accepts the text. Non-numeric input is ignored silently and the
            ' property keeps its prior value. These values later become AND terms in the WHERE
            ' fragments, but only when they are greater than zero.
            If HeaderStringList.ContainsKey("ID_ART") = True Then
                If IsNumeric(HeaderStringList("ID_ART")) = True Then
                    MapRequestData.ID_Art = CInt(HeaderStringList("ID_ART"))
                End If
            End If
            If HeaderStringList.ContainsKey("ID_KATEGORIE") = True Then
                If IsNumeric(HeaderStringList("ID_KATEGORIE")) = True Then
                    MapRequestData.ID_Kategorie = CInt(HeaderStringList("ID_KATEGORIE"))
                End If
            End If
            If HeaderStringList.ContainsKey("ID_GRUPPE") = True Then
                If IsNumeric(HeaderStringList("ID_GRUPPE")) = True Then
                    MapRequestData.ID_Gruppe = CInt(HeaderStringList("ID_GRUPPE"))
                End If
            End If
            ' GUID_PARENT is stored in the normalised form from FormatGUID_Std only if IsGUID
            ' accepts it. The later WHERE-building steps test IsGUID again before using it.
            If HeaderStringList.ContainsKey("GUID_PARENT") = True Then
                If clsGlobalFunctions.IsGUID(HeaderStringList("GUID_PARENT")) = True Then
                    MapRequestData.GUID_Parent = clsGlobalFunctions.FormatGUID_Std(HeaderStringList("GUID_PARENT"))
                End If
            End If
            If HeaderStringList.ContainsKey("ID_ORTSTYP") = True Then
                If IsNumeric(HeaderStringList("ID_ORTSTYP")) = True Then
                    MapRequestData.ID_Ortstyp = CInt(HeaderStringList("ID_ORTSTYP"))
                End If
            End If

            If IsAlwaysAvailable(MapRequestData) = False Then
                sValue = ConfigMapServer.ValidIPs
                If sValue.Trim <> "" Then
                    sValue = sValue.Replace(",", "|").Trim
                    arrValues = sValue.Split("|")
                    IPValid = False
                    For Each s In arrValues
                        If s.Trim.ToUpper = context.Request.UserHostAddress.Trim.ToUpper Then
                            IPValid = True
                        End If
                    Next
                    If IPValid = False Then
                        ReturnError("Your IP-Adress is not valid to use this service.", context)
                        Exit Sub
                    End If
                End If
            End If

            ' WIDTH and HEIGHT are the image size in pixels. Values that are not numeric are
            ' ignored here and caught later by the zero checks for GetMap and GetFeatureInfo.
            If HeaderStringList.ContainsKey("WIDTH") = True Then
                If IsNumeric(HeaderStringList("WIDTH")) = True Then
                    MapRequestData.Width = CInt(HeaderStringList("WIDTH"))
                End If
            End If
            If HeaderStringList.ContainsKey("HEIGHT") = True Then
                If IsNumeric(HeaderStringList("HEIGHT")) = True Then
                    MapRequestData.Height = CInt(HeaderStringList("HEIGHT"))
                End If
            End If
            ' X and Y are the pixel position of a GetFeatureInfo click. When either is greater
            ' than zero, a small window around that pixel replaces the full BBOX in the spatial
            ' filter.
            If HeaderStringList.ContainsKey("X") = True Then
                If IsNumeric(HeaderStringList("X")) = True Then
                    MapRequestData.xQueryPoint = CInt(HeaderStringList("X"))
                End If
            End If
            If HeaderStringList.ContainsKey("Y") = True Then
                If IsNumeric(HeaderStringList("Y")) = True Then
                    MapRequestData.yQueryPoint = CInt(HeaderStringList("Y"))
                End If
            End If
            ' FORMAT is stored as sent, but the GetMap branch below always encodes the image as
            ' PNG.
            If HeaderStringList.ContainsKey("FORMAT") = True Then
                MapRequestData.Format = HeaderStringList("FORMAT").Trim
            End If
            ' INFO_FORMAT later selects the GetFeatureInfo output: GML XML, HTML, or plain text
            ' for any other value.
            If HeaderStringList.ContainsKey("INFO_FORMAT") = True Then
                MapRequestData.InfoFormat = HeaderStringList("INFO_FORMAT").Trim
            End If
            ' FEATURE_COUNT (WMS) and MAXFEATURES (WFS) are kept in separate properties because
            ' they limit different requests.
            If HeaderStringList.ContainsKey("FEATURE_COUNT") = True Then
                If IsNumeric(HeaderStringList("FEATURE_COUNT")) = True Then
                    MapRequestData.FeatureCountQuery = CInt(HeaderStringList("FEATURE_COUNT"))
                End If
            End If
            If HeaderStringList.ContainsKey("MAXFEATURES") = True Then
                If IsNumeric(HeaderStringList("MAXFEATURES")) = True Then
                    MapRequestData.FeatureCountFeatures = CInt(HeaderStringList("MAXFEATURES"))
                End If
            End If
            If HeaderStringList.ContainsKey("FILTER") = True Then
                MapRequestData.Filter = HeaderStringList("FILTER").Trim
            End If
            ' Only JA, 1, ON, TRUE or WAHR (case-insensitive) switch transparency on. Any other
            ' value leaves IsTransparent at its prior value.
            If HeaderStringList.ContainsKey("TRANSPARENT") = True Then
                Select Case HeaderStringList("TRANSPARENT").Trim.ToUpper
                    Case "JA", "1", "ON", "TRUE", "WAHR"
                        MapRequestData.IsTransparent = True
                End Select
            End If
            ' SRS, CRS and SRSNAME are read in that order, and each accepted value overwrites
            ' EPSG, so SRSNAME wins when several are sent. "EPSG:25832" becomes "25832". The
            ' Replace of "EPSG" is case-sensitive, so "epsg:4326" reduces to "epsg4326", fails
            ' IsNumeric and is ignored.
            If HeaderStringList.ContainsKey("SRS") = True Then
                sValue = HeaderStringList("SRS").Trim
                sValue = sValue.Replace("EPSG", "").Trim
                sValue = sValue.Replace(":", "").Trim
                If IsNumeric(sValue) = True Then MapRequestData.EPSG = CInt(sValue)
            End If
            If HeaderStringList.ContainsKey("CRS") = True Then
                sValue = HeaderStringList("CRS").Trim
                sValue = sValue.Replace("EPSG", "").Trim
                sValue = sValue.Replace(":", "").Trim
                If IsNumeric(sValue) = True Then MapRequestData.EPSG = CInt(sValue)
            End If
            If HeaderStringList.ContainsKey("SRSNAME") = True Then
                sValue = HeaderStringList("SRSNAME").Trim
                sValue = sValue.Replace("EPSG", "").Trim
                sValue = sValue.Replace(":", "").Trim
                If IsNumeric(sValue) = True Then MapRequestData.EPSG = CInt(sValue)
            End If
            ' BBOX must have exactly four comma-separated numeric parts in the order
            ' xMin,yMin,xMax,yMax; otherwise all four bounds keep their prior values. Each part
            ' has its decimal point replaced by a comma before CDbl_DE converts it, so "7.25" is
            ' handed over as "7,25".
            If HeaderStringList.ContainsKey("BBOX") = True Then
                sValue = HeaderStringList("BBOX").Trim
                arrValues = sValue.Split(",")
                If arrValues.Length = 4 Then
                    If IsNumeric(arrValues(0).Trim()) And IsNumeric(arrValues(1).Trim()) And IsNumeric(arrValues(2).Trim()) And IsNumeric(arrValues(3).Trim()) Then
                        MapRequestData.xMinEPSG = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(arrValues(0).Trim.Replace(".", ","))
                        MapRequestData.yMinEPSG = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(arrValues(1).Trim.Replace(".", ","))
                        MapRequestData.xMaxEPSG = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(arrValues(2).Trim.Replace(".", ","))
                        MapRequestData.yMaxEPSG = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(arrValues(3).Trim.Replace(".", ","))

                    End If
                End If
            End If

            ' Turns the layer names in the request into layer GUIDs. WMS reads LAYERS, LAYER and
            ' QUERY_LAYERS; WFS reads TYPENAME and TYPENAMES. The Layers property keeps the raw
            ' text of whichever of these parameters was processed last.
            Select Case HeaderStringList("SERVICE").Trim.ToUpper
                Case "WMS"
                    ' Each name is matched case-insensitively against every configured layer.
                    ' Because there is no Exit For, several configured layers with the same name
                    ' all add their GUID. "NAME_CAPTION" adds to the caption list, but only for
                    ' layers with CaptionEnabled.
                    If HeaderStringList.ContainsKey("LAYERS") = True Then
                        sValue = CStr(clsGlobalFunctions.NZ(HeaderStringList("LAYERS"), ""))
                        If sValue.Trim <> "" Then
                            MapRequestData.Layers = sValue
                            arrValues = sValue.Split(",")
                            For Each s In arrValues
                                If s.Trim = "" Then Continue For
                                For Each sLayer In ConfigMapServer.Layers
                                    If sLayer.Name.Trim.ToUpper = s.Trim.ToUpper Then
                                        MapRequestData.GUID_Layers.Add(sLayer.GUID_Layer)
                                    End If
                                    If sLayer.Name.Trim.ToUpper & "_Caption".ToUpper = s.Trim.ToUpper Then
                                        If sLayer.CaptionEnabled = True Then
                                            MapRequestData.GUID_LayersCaption.Add(sLayer.GUID_Layer)
                                        End If
                                    End If
                                Next
                                ' Fixed keywords add built-in default GUIDs on top of any
                                ' configured match. "TK25", "TK25Caption", "LAEA" and
                                ' "LAEACaption" each add two GUIDs, the other keywords one. This
                                ' count matters for GetLegendGraphic, which needs exactly one.
                                Select Case s.Trim.ToUpper
                                    Case "TK25".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25_Quadrant)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25)
                                    Case "TK25Caption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25_Quadrant_Caption)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25_Caption)
                                    Case "LAEA".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA1)
                                    Case "LAEACaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10_Caption)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA1_Caption)
                                    Case "LAEA10".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10)
                                    Case "LAEA10Caption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10_Caption)
                                    Case "GEOITEMSLAND".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_Land)
                                    Case "GEOITEMSLANDCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LandCaption)
                                    Case "GEOITEMSBundeslandProvinz".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_BundeslandProvinz)
                                    Case "GEOITEMSBundeslandProvinzCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_BundeslandProvinzCaption)
                                    Case "GEOITEMSKreis".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_Kreis)
                                    Case "GEOITEMSKreisCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_KreisCaption)
                                    Case "GEOITEMSGemeinde".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_Gemeinde)
                                    Case "GEOITEMSGemeindeCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_GemeindeCaption)
                                    Case "GEOITEMSKreisfreieStadt".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_KreisfreieStadt)
                                    Case "GEOITEMSKreisfreieStadtCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_KreisfreieStadtCaption)
                                End Select
                            Next
                        End If
                    End If
                    ' LAYER is handled exactly like LAYERS. A request carrying both collects GUIDs
                    ' from both into the same lists.
                    If HeaderStringList.ContainsKey("LAYER") = True Then
                        sValue = CStr(clsGlobalFunctions.NZ(HeaderStringList("LAYER"), ""))
                        If sValue.Trim <> "" Then
                            MapRequestData.Layers = sValue
                            arrValues = sValue.Split(",")
                            For Each s In arrValues
                                If s.Trim = "" Then Continue For
                                For Each sLayer In ConfigMapServer.Layers
                                    If sLayer.Name.Trim.ToUpper = s.Trim.ToUpper Then
                                        MapRequestData.GUID_Layers.Add(sLayer.GUID_Layer)
                                    End If
                                    If sLayer.Name.Trim.ToUpper & "_Caption".ToUpper = s.Trim.ToUpper Then
                                        If sLayer.CaptionEnabled = True Then
                                            MapRequestData.GUID_LayersCaption.Add(sLayer.GUID_Layer)
                                        End If
                                    End If
                                Next
                                Select Case s.Trim.ToUpper
                                    Case "TK25".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25_Quadrant)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25)
                                    Case "TK25Caption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25_Quadrant_Caption)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_TK25_Caption)
                                    Case "LAEA".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA1)
                                    Case "LAEACaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10_Caption)
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA1_Caption)
                                    Case "LAEA10".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10)
                                    Case "LAEA10Caption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LAEA10_Caption)
                                    Case "GEOITEMSLAND".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_Land)
                                    Case "GEOITEMSLANDCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_LandCaption)
                                    Case "GEOITEMSBundeslandProvinz".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_BundeslandProvinz)
                                    Case "GEOITEMSBundeslandProvinzCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_BundeslandProvinzCaption)
                                    Case "GEOITEMSKreis".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_Kreis)
                                    Case "GEOITEMSKreisCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_KreisCaption)
                                    Case "GEOITEMSGemeinde".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_Gemeinde)
                                    Case "GEOITEMSGemeindeCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_GemeindeCaption)
                                    Case "GEOITEMSKreisfreieStadt".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_KreisfreieStadt)
                                    Case "GEOITEMSKreisfreieStadtCaption".ToUpper
                                        MapRequestData.GUID_Layers.Add(cGUID_Default_KreisfreieStadtCaption)
                                End Select
                            Next
                        End If
                    End If
                    ' QUERY_LAYERS fills a separate GUID_QueryLayers list and takes only the first
                    ' configured layer with a matching name. Default keywords are not recognised
                    ' here.
                    If HeaderStringList.ContainsKey("QUERY_LAYERS") = True Then
                        sValue = CStr(clsGlobalFunctions.NZ(HeaderStringList("QUERY_LAYERS"), ""))
                        If sValue.Trim <> "" Then
                            MapRequestData.Layers = sValue
                            arrValues = sValue.Split(",")
                            For Each s In arrValues
                                If s.Trim = "" Then Continue For
                                For Each sLayer In ConfigMapServer.Layers
                                    If sLayer.Name.Trim.ToUpper = s.Trim.ToUpper Then
                                        MapRequestData.GUID_QueryLayers.Add(sLayer.GUID_Layer)
                                        Exit For
                                    End If
                                Next
                            Next

                        End If
                    End If

                Case "WFS"
                    If HeaderStringList.ContainsKey("TYPENAME") = True Then
                        sValue = CStr(clsGlobalFunctions.NZ(HeaderStringList("TYPENAME"), ""))
                        If sValue.Trim <> "" Then
                            MapRequestData.Layers = sValue
                            arrValues = sValue.Split(",")
                            For Each s In arrValues
                                If s.Trim = "" Then Continue For
                                ' A leading "mbcs:" prefix is removed before matching, so
                                ' "mbcs:Birds" and "Birds" find the same layer. Only the first
                                ' configured match is added.
                                If s.ToLower.StartsWith("mbcs:") = True Then
                                    s = s.Substring(5)
                                End If
                                For Each sLayer In ConfigMapServer.Layers
                                    If sLayer.Name.Trim.ToUpper = s.Trim.ToUpper Then
                                        MapRequestData.GUID_Layers.Add(sLayer.GUID_Layer)
                                        Exit For
                                    End If
                                Next
                            Next
                        End If
                    End If
                    If HeaderStringList.ContainsKey("TYPENAMES") = True Then
                        sValue = CStr(clsGlobalFunctions.NZ(HeaderStringList("TYPENAMES"), ""))
                        If sValue.Trim <> "" Then
                            MapRequestData.Layers = sValue
                            arrValues = sValue.Split(",")
                            For Each s In arrValues
                                If s.Trim = "" Then Continue For
                                If s.ToLower.StartsWith("mbcs:") = True Then
                                    s = s.Substring(5)
                                End If
                                For Each sLayer In ConfigMapServer.Layers
                                    If sLayer.Name.Trim.ToUpper = s.Trim.ToUpper Then
                                        MapRequestData.GUID_Layers.Add(sLayer.GUID_Layer)
                                        Exit For
                                    End If
                                Next
                            Next
                        End If
                    End If
            End Select

            ' Per-layer IP check on the union of map and caption GUIDs. Both lists are walked
            ' backwards into GUID_Layers_Merged, which drops duplicates so each layer is checked
            ' once. GUIDs without a configured service layer, such as the built-in defaults, are
            ' skipped.
            If IsAlwaysAvailable(MapRequestData) = False Then
                Dim GUID_Layers_Merged As New List(Of String)
                For i = MapRequestData.GUID_Layers.Count - 1 To 0 Step -1
                    If GUID_Layers_Merged.Contains(MapRequestData.GUID_Layers(i)) = True Then Continue For
                    GUID_Layers_Merged.Add(MapRequestData.GUID_Layers(i))
                Next
                For j = MapRequestData.GUID_LayersCaption.Count - 1 To 0 Step -1
                    If GUID_Layers_Merged.Contains(MapRequestData.GUID_LayersCaption(j)) = True Then Continue For
                    GUID_Layers_Merged.Add(MapRequestData.GUID_LayersCaption(j))
                Next

                For Each GUID_Layer In GUID_Layers_Merged
                    If ConfigMapServer.ContainsMapServiceLayer(GUID_Layer) = True Then
                        ConfigMapServerLayer = ConfigMapServer.GetMapServiceLayer(GUID_Layer)
                        ' Uses the same list format and comparison as the service-wide check. The
                        ' first layer whose non-empty list lacks the client address ends the
                        ' request.
                        If ConfigMapServerLayer.ValidIPs.Trim() <> "" Then
                            sValue = ConfigMapServerLayer.ValidIPs.Trim

                            sValue = sValue.Replace(",", "|").Trim
                            arrValues = sValue.Split("|")
                            IPValid = False
                            For Each s In arrValues
                                If s.Trim.ToUpper = context.Request.UserHostAddress.Trim.ToUpper Then
                                    IPValid = True
                                End If
                            Next
                            If IPValid = False Then
                                ReturnError("Your IP-Adress is not valid to use this layer.", context)
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If

            ' Validates the parsed input and builds the WHERE fragments for the chosen REQUEST.
            ' Cases not listed here, such as GetCapabilities and GetFeature, pass through
            ' unchanged.
            Select Case HeaderStringList("REQUEST").Trim.ToUpper
                Case "DescribeFeatureType".ToUpper ' WFS
                    ' DescribeFeatureType with no type names describes every configured layer.
                    If MapRequestData.GUID_Layers.Count = 0 Then
                        For Each sLayer In ConfigMapServer.Layers
                            MapRequestData.GUID_Layers.Add(sLayer.GUID_Layer)
                        Next
                    End If
                Case "GetFeatureInfo".ToUpper, "GetMap".ToUpper ' WMS
                    ' For GetMap and GetFeatureInfo, a caption layer alone is enough to continue.
                    If MapRequestData.GUID_Layers.Count = 0 AndAlso MapRequestData.GUID_LayersCaption.Count = 0 Then
                        ReturnError("Missing LAYERS parameter or value.", context)
                        Exit Sub
                    End If
                    ' The zero checks come before the range checks, so a missing or non-numeric
                    ' size gets the "null" message. A valid size lies in 1..4192 inclusive. The
                    ' zero checks also guarantee that the divisions by Width and Height below
                    ' never divide by zero.
                    If MapRequestData.Width = 0 Then
                        ReturnError("Invalid WIDTH NumberFormatException : null.", context)
                        Exit Sub
                    End If
                    If MapRequestData.Height = 0 Then
                        ReturnError("Invalid HEIGHT NumberFormatException : null", context)
                        Exit Sub
                    End If
                    If MapRequestData.Width > 4192 Then
                        ReturnError("Invalid WIDTH NumberFormatException : value is greater then 4192.", context)
                        Exit Sub
                    End If
                    If MapRequestData.Height > 4192 Then
                        ReturnError("Invalid HEIGHT NumberFormatException : value is greater then 4192.", context)
                        Exit Sub
                    End If
                    If MapRequestData.Width < 0 Then
                        ReturnError("Invalid WIDTH NumberFormatException : value is lower then 0.", context)
                        Exit Sub
                    End If
                    If MapRequestData.Height < 0 Then
                        ReturnError("Invalid HEIGHT NumberFormatException : value is lower then 0", context)
                        Exit Sub
                    End If
                    ' EPSG stays 0 when no SRS, CRS or SRSNAME gave a numeric code, and that case
                    ' is rejected.
                    If MapRequestData.EPSG = 0 Then
                        ReturnError("Missing SRS parameter or value.", context)
                        Exit Sub
                    End If
                    ' Only an all-zero BBOX is rejected here. A box with equal minimum and maximum
                    ' on one axis passes this check and is caught by the BaX/BaY test below.
                    If MapRequestData.xMinEPSG = 0 And MapRequestData.yMinEPSG = 0 And MapRequestData.xMaxEPSG = 0 And MapRequestData.yMaxEPSG = 0 Then
                        ReturnError("Invalid BBOX value.", context)
                        Exit Sub
                    End If
                    ' BaX is map units per pixel column. BaY is map units per pixel row and is
                    ' negative, because pixel rows grow downward while map y grows upward. BBOX
                    ' 0,0,1000,500 with WIDTH 100 and HEIGHT 50 gives BaX = 10 and BaY = -10.
                    MapRequestData.BaX = (MapRequestData.xMaxEPSG - MapRequestData.xMinEPSG) / MapRequestData.Width
                    MapRequestData.BaY = (MapRequestData.yMinEPSG - MapRequestData.yMaxEPSG) / MapRequestData.Height
                    ' A box of zero width or height gives a zero scale, and the method returns
                    ' without writing any response.
                    If MapRequestData.BaX = 0 Then
                        Exit Sub
                    End If
                    If MapRequestData.BaY = 0 Then
                        Exit Sub
                    End If
                    ' When X and Y are both 0 the whole BBOX is used, so a click exactly on pixel
                    ' (0,0) counts as no click.
                    If MapRequestData.xQueryPoint > 0 Or MapRequestData.yQueryPoint > 0 Then

                        ' Builds a window of 10 pixels either side of the clicked pixel. With the
                        ' example above and X=50, Y=25: xMin = 0+40*10 = 400, xMax = 0+60*10 =
                        ' 600, yMin = 500+35*(-10) = 150, yMax = 500+15*(-10) = 350. The negative
                        ' BaY is what makes yMin come out smaller than yMax.
                        Dim xMin As Double = MapRequestData.xMinEPSG + (MapRequestData.xQueryPoint - 10) * MapRequestData.BaX
                        Dim yMin As Double = MapRequestData.yMaxEPSG + (MapRequestData.yQueryPoint + 10) * MapRequestData.BaY
                        Dim xMax As Double = MapRequestData.xMinEPSG + (MapRequestData.xQueryPoint + 10) * MapRequestData.BaX
                        Dim yMax As Double = MapRequestData.yMaxEPSG + (MapRequestData.yQueryPoint - 10) * MapRequestData.BaY
                        ' Coordinates not already in EPSG 4326 go through _Proj.ProjectPoint with
                        ' the request EPSG as source and 4326 as target. The four values stored
                        ' next are then used as WGS84 query bounds.
                        If MapRequestData.EPSG <> 4326 Then
                            _Proj.ProjectPoint(xMin, yMin, MapRequestData.EPSG, 4326)
                            _Proj.ProjectPoint(xMax, yMax, MapRequestData.EPSG, 4326)
                        End If
                        MapRequestData.xMinWGS84Query = xMin
                        MapRequestData.yMinWGS84Query = yMin
                        MapRequestData.xMaxWGS84Query = xMax
                        MapRequestData.yMaxWGS84Query = yMax
                        ' Point filter on the xWGS84/yWGS84 columns. Each Double is turned into
                        ' text in the current culture and any comma is replaced by a dot, so 7,5
                        ' becomes the SQL literal 7.5.
                        MapRequestData.WhereClause = "(xWGS84 BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & ") AND (" & "yWGS84 BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ")"
                        ' Builds nine OR-ed tests of whether a stored box (xMinBBox..yMaxBBox)
                        ' touches the query window. The first four test whether one corner of the
                        ' stored box lies inside the window. The next four test whether one edge
                        ' of the stored box lies inside the window's range while spanning the
                        ' window fully in the other direction. The last tests whether the stored
                        ' box covers the whole window.
                        sbIPAnfang.Clear()
                        sbIPAnfang.Append("(")
                        sbIPAnfang.Append("(xMinBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMaxBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMaxBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMinBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMinBBox >= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMinBBox <= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox >= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMaxBBox >= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox <= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox >= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(yMaxBBox >= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox <= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & " AND xMinBBox <= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox >= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(yMinBBox >= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & " AND xMinBBox <= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox >= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMinBBox <= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox >= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox >= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ")")
                        sbIPAnfang.Append(")")
                        ' The three DBMS variants start identical. They diverge only when
                        ' GUID_Parent is appended, because each database gets its own GUID literal
                        ' format.
                        MapRequestData.WhereClauseOrte_Oracle = sbIPAnfang.ToString()
                        MapRequestData.WhereClauseOrte_PostGreSQL = sbIPAnfang.ToString()
                        MapRequestData.WhereClauseOrte_SQLServer = sbIPAnfang.ToString()
                    Else
                        ' Without a click point, the full BBOX is projected. It is kept both as
                        ' the map extent (xMinWGS84..) and as the query bounds.
                        MapRequestData.xMinWGS84 = MapRequestData.xMinEPSG
                        MapRequestData.yMinWGS84 = MapRequestData.yMinEPSG
                        MapRequestData.xMaxWGS84 = MapRequestData.xMaxEPSG
                        MapRequestData.yMaxWGS84 = MapRequestData.yMaxEPSG
                        If MapRequestData.EPSG <> 4326 Then
                            _Proj.ProjectPoint(MapRequestData.xMinWGS84, MapRequestData.yMinWGS84, MapRequestData.EPSG, 4326)
                            _Proj.ProjectPoint(MapRequestData.xMaxWGS84, MapRequestData.yMaxWGS84, MapRequestData.EPSG, 4326)
                        End If
                        MapRequestData.xMinWGS84Query = MapRequestData.xMinWGS84
                        MapRequestData.yMinWGS84Query = MapRequestData.yMinWGS84
                        MapRequestData.xMaxWGS84Query = MapRequestData.xMaxWGS84
                        MapRequestData.yMaxWGS84Query = MapRequestData.yMaxWGS84
                        MapRequestData.WhereClause = "(xWGS84 BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & ") AND (" & "yWGS84 BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ")"

                        ' Same nine-way overlap clause as in the click branch, built this time
                        ' from the full-box bounds.
                        sbIPAnfang.Clear()
                        sbIPAnfang.Append("(")
                        sbIPAnfang.Append("(xMinBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMaxBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMaxBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMinBBox BETWEEN " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox BETWEEN " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMinBBox >= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMinBBox <= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox >= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMaxBBox >= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox <= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox >= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(yMaxBBox >= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox <= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & " AND xMinBBox <= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox >= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(yMinBBox >= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & " AND xMinBBox <= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox >= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & ") OR ")
                        sbIPAnfang.Append("(xMinBBox <= " & MapRequestData.xMinWGS84Query.ToString.Replace(",", ".") & " AND xMaxBBox >= " & MapRequestData.xMaxWGS84Query.ToString.Replace(",", ".") & " AND yMinBBox <= " & MapRequestData.yMinWGS84Query.ToString.Replace(",", ".") & " AND yMaxBBox >= " & MapRequestData.yMaxWGS84Query.ToString.Replace(",", ".") & ")")
                        sbIPAnfang.Append(")")
                        MapRequestData.WhereClauseOrte_Oracle = sbIPAnfang.ToString()
                        MapRequestData.WhereClauseOrte_PostGreSQL = sbIPAnfang.ToString()
                        MapRequestData.WhereClauseOrte_SQLServer = sbIPAnfang.ToString()
                    End If
                    ' Optional filters on the point clause. ID_Gruppe and SystemCode are resolved
                    ' through tblArten subqueries. A SystemCode ending in "%" uses LIKE, any other
                    ' value uses equality, and single quotes are doubled in both cases. These
                    ' terms go only into WhereClause, not into the WhereClauseOrte_* strings.
                    If MapRequestData.ID_Kategorie > 0 Then MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Kategorie= " & CStr(MapRequestData.ID_Kategorie)
                    If MapRequestData.ID_Art > 0 Then MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art=" & CStr(MapRequestData.ID_Art)
                    If MapRequestData.ID_Gruppe > 0 Then MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe=" & CStr(MapRequestData.ID_Gruppe) & ")"
                    If MapRequestData.SystemCode.Trim <> "" Then
                        If MapRequestData.SystemCode.Trim.EndsWith("%") Then
                            MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE SystemCode LIKE '" & MapRequestData.SystemCode.Replace("'", "''") & "')"
                        Else
                            MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE SystemCode='" & MapRequestData.SystemCode.Replace("'", "''") & "')"
                        End If
                    End If

                    ' GUID_Parent and ID_Ortstyp restrict only the WhereClauseOrte_* strings. For
                    ' GetMap and GetFeatureInfo, ID_Ortstyp is tested against tblGeometrie rows
                    ' with Flag_Deleted=0.
                    If clsGlobalFunctions.IsGUID(MapRequestData.GUID_Parent) Then
                        MapRequestData.WhereClauseOrte_SQLServer = MapRequestData.WhereClauseOrte_SQLServer & " AND GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.eSQLServer, ",", True)
                        MapRequestData.WhereClauseOrte_Oracle = MapRequestData.WhereClauseOrte_Oracle & " AND GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.eOracle, ",", True)
                        MapRequestData.WhereClauseOrte_PostGreSQL = MapRequestData.WhereClauseOrte_PostGreSQL & " AND GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.ePostGreSQL, ",", True)
                    End If
                    If MapRequestData.ID_Ortstyp > 0 Then
                        MapRequestData.WhereClauseOrte_Oracle = MapRequestData.WhereClauseOrte_Oracle & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        MapRequestData.WhereClauseOrte_PostGreSQL = MapRequestData.WhereClauseOrte_PostGreSQL & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        MapRequestData.WhereClauseOrte_SQLServer = MapRequestData.WhereClauseOrte_SQLServer & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                    End If
                Case "GetLegendGraphic".ToUpper ' WMS
                    ' A legend needs exactly one map layer GUID. A default keyword that adds two
                    ' GUIDs, such as "TK25", or two layer names is rejected.
                    If MapRequestData.GUID_Layers.Count <> 1 Then
                        ReturnError("Invalid LAYER parameter.", context)
                        Exit Sub
                    End If


            End Select


            ' Dispatches to the output builder. Each XML branch stores the character length of
            ' InnerXml as ResultLength, saves the document to the output stream and calls
            ' Response.End, which aborts the thread. A Nothing result from a builder ends the
            ' method with no further output.
            Select Case HeaderStringList("REQUEST").Trim.ToUpper
                Case "GetCapabilities".ToUpper
                    Select Case HeaderStringList("SERVICE").Trim.ToUpper
                        Case "WMS"
                            XMLResult = GetWMSCapabilities(MapRequestData, ConfigMapServer)
                            If XMLResult Is Nothing Then Exit Sub
                            MapRequestData.ResultLength = XMLResult.InnerXml.Length
                            XMLResult.Save(context.Response.OutputStream)
                            context.Response.ContentType = "application/xml"
                            context.Response.End()

                        Case "WFS"
                            XMLResult = GetWFSCapabilities(MapRequestData, ConfigMapServer)
                            If XMLResult Is Nothing Then Exit Sub
                            MapRequestData.ResultLength = XMLResult.InnerXml.Length
                            XMLResult.Save(context.Response.OutputStream)
                            context.Response.ContentType = "application/xml"
                            context.Response.End()
                    End Select
                Case "DescribeFeatureType".ToUpper ' WFS
                    XMLResult = GetWFSDescribeFeatureType(MapRequestData, ConfigMapServer)
                    If XMLResult Is Nothing Then Exit Sub
                    MapRequestData.ResultLength = XMLResult.InnerXml.Length
                    XMLResult.Save(context.Response.OutputStream)
                    context.Response.ContentType = "application/xml"
                    context.Response.End()
                Case "GetFeature".ToUpper ' WFS
                    ' GetFeature, GetFeatureInfo and GetMap require HasLicense. GetCapabilities,
                    ' DescribeFeatureType and GetLegendGraphic do not.
                    If ConfigMapServer.HasLicense() = False Then
                        ReturnError("No valid SERVICE License.", context)
                        Exit Sub
                    End If
                    ' GetWFSWhereClause replaces any earlier WhereClause. Each optional term below
                    ' is joined with " AND " only when the clause is already non-empty, so the
                    ' first term present starts the clause without a leading AND.
                    MapRequestData.WhereClause = GetWFSWhereClause(MapRequestData, ConfigMapServer)
                    If MapRequestData.ID_Kategorie > 0 Then
                        If MapRequestData.WhereClause.Trim() <> "" Then
                            MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Kategorie=" & CStr(MapRequestData.ID_Kategorie)
                        Else
                            MapRequestData.WhereClause = "ID_Kategorie=" & CStr(MapRequestData.ID_Kategorie)
                        End If
                    End If
                    If MapRequestData.ID_Art > 0 Then
                        If MapRequestData.WhereClause.Trim() <> "" Then
                            MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art=" & CStr(MapRequestData.ID_Art)
                        Else
                            MapRequestData.WhereClause = "ID_Art=" & CStr(MapRequestData.ID_Art)
                        End If
                    End If
                    If MapRequestData.ID_Gruppe > 0 Then
                        If MapRequestData.WhereClause.Trim() <> "" Then
                            MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe=" & CStr(MapRequestData.ID_Gruppe) & ")"
                        Else
                            MapRequestData.WhereClause = "ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe=" & CStr(MapRequestData.ID_Gruppe) & ")"
                        End If
                    End If
                    If MapRequestData.SystemCode.Trim <> "" Then
                        If MapRequestData.WhereClause.Trim() <> "" Then
                            If MapRequestData.SystemCode.Trim.EndsWith("%") Then
                                MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE SystemCode LIKE '" & MapRequestData.SystemCode.Replace("'", "''") & "')"
                            Else
                                MapRequestData.WhereClause = MapRequestData.WhereClause & " AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE SystemCode='" & MapRequestData.SystemCode.Replace("'", "''") & "')"
                            End If
                        Else
                            If MapRequestData.SystemCode.Trim.EndsWith("%") Then
                                MapRequestData.WhereClause = "ID_Art IN (SELECT ID_Art FROM tblArten WHERE SystemCode LIKE '" & MapRequestData.SystemCode.Replace("'", "''") & "')"
                            Else
                                MapRequestData.WhereClause = "ID_Art IN (SELECT ID_Art FROM tblArten WHERE SystemCode='" & MapRequestData.SystemCode.Replace("'", "''") & "')"
                            End If
                        End If
                    End If

                    ' For GetFeature the place clauses are not built from the bounding box, since
                    ' that block runs only for GetMap and GetFeatureInfo. They start from whatever
                    ' the request data holds, and ID_Ortstyp here is tested against
                    ' tblGeometrieOrtstypen.
                    If MapRequestData.ID_Ortstyp > 0 Then
                        If MapRequestData.WhereClauseOrte_Oracle.Trim() <> "" Then
                            MapRequestData.WhereClauseOrte_Oracle = MapRequestData.WhereClauseOrte_Oracle & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        Else
                            MapRequestData.WhereClauseOrte_Oracle = "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        End If
                        If MapRequestData.WhereClauseOrte_PostGreSQL.Trim() <> "" Then
                            MapRequestData.WhereClauseOrte_PostGreSQL = MapRequestData.WhereClauseOrte_PostGreSQL & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        Else
                            MapRequestData.WhereClauseOrte_PostGreSQL = "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        End If
                        If MapRequestData.WhereClauseOrte_SQLServer.Trim() <> "" Then
                            MapRequestData.WhereClauseOrte_SQLServer = MapRequestData.WhereClauseOrte_SQLServer & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        Else
                            MapRequestData.WhereClauseOrte_SQLServer = "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(MapRequestData.ID_Ortstyp) & ")"
                        End If
                    End If
                    ' Each DBMS-specific place clause gets GUID_Parent in that database's literal
                    ' format from FormatGUID, with the same empty-or-AND joining as above.
                    If clsGlobalFunctions.IsGUID(MapRequestData.GUID_Parent) Then
                        If MapRequestData.WhereClauseOrte_SQLServer.Trim() <> "" Then
                            MapRequestData.WhereClauseOrte_SQLServer = MapRequestData.WhereClauseOrte_SQLServer & " AND GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.eSQLServer, ",", True)
                        Else
                            MapRequestData.WhereClauseOrte_SQLServer = "GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.eSQLServer, ",", True)
                        End If
                        If MapRequestData.WhereClauseOrte_Oracle.Trim() <> "" Then
                            MapRequestData.WhereClauseOrte_Oracle = MapRequestData.WhereClauseOrte_Oracle & " AND GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.eOracle, ",", True)
                        Else
                            MapRequestData.WhereClauseOrte_Oracle = "GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.eOracle, ",", True)
                        End If
                        If MapRequestData.WhereClauseOrte_PostGreSQL.Trim() <> "" Then
                            MapRequestData.WhereClauseOrte_PostGreSQL = MapRequestData.WhereClauseOrte_PostGreSQL & " AND GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.ePostGreSQL, ",", True)
                        Else
                            MapRequestData.WhereClauseOrte_PostGreSQL = "GUID_Parent=" & clsGlobalFunctions.FormatGUID(MapRequestData.GUID_Parent, eDBMS.ePostGreSQL, ",", True)
                        End If
                    End If
                    XMLResult = GetWFSFeature(MapRequestData, ConfigMapServer)
                    If XMLResult Is Nothing Then Exit Sub
                    MapRequestData.ResultLength = XMLResult.InnerXml.Length
                    XMLResult.Save(context.Response.OutputStream)
                    context.Response.ContentType = "application/xml"
                    context.Response.End()
                Case "GetFeatureInfo".ToUpper ' WMS
                    If ConfigMapServer.HasLicense() = False Then
                        ReturnError("No valid SERVICE License.", context)
                        Exit Sub
                    End If
                    ' The format match ignores case. GML produces XML that is saved and ended like
                    ' the other XML branches. text/html and every other value write a string
                    ' through Response.Write; in those cases ResultLength counts characters and no
                    ' content type or Response.End is set here.
                    Select Case MapRequestData.InfoFormat.ToLower
                        Case "application/vnd.ogc.gml"
                            XMLResult = GetWMSFeatureInfo_XML(MapRequestData, ConfigMapServer)
                            If XMLResult Is Nothing Then Exit Sub
                            MapRequestData.ResultLength = XMLResult.InnerXml.Length
                            XMLResult.Save(context.Response.OutputStream)
                            context.Response.ContentType = "application/xml"
                            context.Response.End()
                        Case "text/html"
                            TextResult = GetWMSFeatureInfo_HTML(MapRequestData, ConfigMapServer)
                            MapRequestData.ResultLength = TextResult.Length
                            context.Response.Write(TextResult)
                        Case Else
                            TextResult = GetWMSFeatureInfo_Text(MapRequestData, ConfigMapServer)
                            MapRequestData.ResultLength = TextResult.Length
                            context.Response.Write(TextResult)
                    End Select
                Case "GetMap".ToUpper ' WMS
                    If ConfigMapServer.HasLicense() = False Then
                        ReturnError("No valid SERVICE License.", context)
                        Exit Sub
                    End If
                    ' The image is encoded as PNG into a MemoryStream first, so that its byte
                    ' length can be recorded in ResultLength before the bytes are copied to the
                    ' response.
                    Result = GetWMSMap(MapRequestData, ConfigMapServer)
                    If Result Is Nothing Then Exit Sub
                    Dim ms As New System.IO.MemoryStream
                    Result.Save(ms, ImageFormat.Png)
                    MapRequestData.ResultLength = CInt(ms.Length)
                    ms.WriteTo(context.Response.OutputStream)
                    ms.Dispose()
                    ms = Nothing
                    Result.Dispose()
                    context.Response.ContentType = "image/png"
                    context.Response.End()
                Case "GetLegendGraphic".ToUpper ' WMS
                    ' Same buffering and PNG encoding as GetMap, but with no licence check.
                    Result = GetWMSLegendGraphic(MapRequestData, ConfigMapServer)
                    If Result Is Nothing Then Exit Sub
                    Dim ms As New System.IO.MemoryStream
                    Result.Save(ms, ImageFormat.Png)
                    MapRequestData.ResultLength = CInt(ms.Length)
                    ms.WriteTo(context.Response.OutputStream)
                    ms.Dispose()
                    ms = Nothing
                    Result.Dispose()
                    context.Response.ContentType = "image/png"
                    context.Response.End()
            End Select

        Catch ex As Exception
            ' Response.End aborts the thread, so an abort is the normal end of a successful XML or
            ' image response. It is filtered out both by the localized message text and by type.
            ' Any other exception is reported through the HasError event and not rethrown.
            Select Case ex.Message.Trim().ToLower
                Case "Der Thread wurde abgebrochen.".ToLower
                Case Else
                    If Not TypeOf ex Is System.Threading.ThreadAbortException Then RaiseEvent HasError(ex)
            End Select
        Finally
            ' Runs on every exit path, including ReturnError returns and the abort from
            ' Response.End. The image is disposed, each configured layer's open Connection is
            ' closed through _Acc, and the configuration is disposed, so nothing loaded for this
            ' request outlives it.
            If Result Is Nothing = False Then
                Result.Dispose()
            End If
            If ConfigMapServer Is Nothing = False Then
                For Each sLayer In ConfigMapServer.Layers
                    If sLayer.Connection Is Nothing = False Then
                        _Acc.CloseConnection(sLayer.Connection, True)
                    End If
                Next
            End If
            If ConfigMapServer Is Nothing = False Then
                ConfigMapServer.Dispose()
                ConfigMapServer = Nothing
            End If
        End Try

    End Sub

End Class
