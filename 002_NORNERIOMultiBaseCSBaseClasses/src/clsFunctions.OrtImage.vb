Partial Public Class clsFunctions

    ''' <summary>
    ''' Map picture of a place for the report PDFs (FFH reports, Quartierbogen): the background of the
    ''' chosen web tile server or WMS group around the place's geometry (WGS84), the geometry drawn on it
    ''' in red. Rand widens the frame by that percentage of the geometry's size, Puffer by metres; the
    ''' frame takes the picture's aspect ratio. Nothing when the place has no geometry or no background
    ''' could be fetched.
    ''' </summary>
    Public Function GetOrtImage(Ort As clsOrt, MapMode As clsEnums.eMapImageModus, ProviderGUID As String,
                                WMSServiceGroup As clsEnums.eMapImageWMSServiceGroup, Optional Width As Integer = 2007,
                                Optional Height As Integer = 1332, Optional Rand As Integer = 30, Optional LineWidth As Integer = 8,
                                Optional PointSize As Integer = 6, Optional Puffer As Double = 0,
                                Optional WMSServiceGroupUser As String = "") As NORNERIO.Standard.GIS.clsGeoRefImage
        If Ort Is Nothing OrElse Ort.Geometry Is Nothing OrElse Ort.Application Is Nothing Then Return Nothing
        Dim App As clsApplication = Ort.Application
        Dim oEnv As NetTopologySuite.Geometries.Envelope = Ort.Geometry.EnvelopeInternal.Copy()
        ' A point gets a frame of about 100 m; metres are turned into degrees at the place's latitude.
        Dim dLat As Double = 1 / 111320.0, dLon As Double = dLat / Math.Max(0.01, Math.Cos(oEnv.Centre.Y * Math.PI / 180))
        Dim dx As Double = Math.Max(oEnv.Width, 100 * dLon) * Rand / 100.0 + Puffer * dLon
        Dim dy As Double = Math.Max(oEnv.Height, 100 * dLat) * Rand / 100.0 + Puffer * dLat
        oEnv.ExpandBy(dx, dy)
        If oEnv.Width / Width > oEnv.Height / Height Then
            oEnv.ExpandBy(0, (oEnv.Width * Height / Width - oEnv.Height) / 2)
        Else
            oEnv.ExpandBy((oEnv.Height * Width / Height - oEnv.Width) / 2, 0)
        End If

        Dim oImg As New NORNERIO.Standard.GIS.clsGeoRefImage
        Select Case MapMode
            Case clsEnums.eMapImageModus.WebTileServer
                Dim Cache As GMap.NET.PureImageCache = NORNERIO.Standard.GIS.clsFunctions.GetGMapServerCache(App.Parameter.ConnectionStringWebTileServer.Value, "")
                If Cache Is Nothing Then Cache = NORNERIO.Standard.GIS.clsFunctions.GetGMapFileCache(App.Parameter.WebTileFileCache.Value)
                If Not oImg.FromWebTileServer(oEnv.MinX, oEnv.MinY, oEnv.MaxX, oEnv.MaxY, 4326, Width, Height, ProviderGUID, App.Version.AppType, Cache, True, App.Database.OLEDBConnection, App.System.WMTSDataFolder, App.System.WMSDataFolder, App.System.MapTilesDataFolder) Then Return Nothing
            Case clsEnums.eMapImageModus.WMS
                Dim sGroup As String = If(WMSServiceGroupUser.Trim <> "", WMSServiceGroupUser.Trim, If(WMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild, "Luftbild", "Topographische Karte"))
                If Not oImg.FromWMSServices(oEnv.MinX, oEnv.MinY, oEnv.MaxX, oEnv.MaxY, 4326, Width, Height, App.NetObjects.GetWMSServices(), sGroup, New NORNERIO.Standard.GIS.clsBundesland(App.System.Bundesland)) Then Return Nothing
            Case Else
                Return Nothing
        End Select
        If oImg.Image Is Nothing Then Return Nothing
        Dim oGeom As NetTopologySuite.Geometries.Geometry = Ort.Geometry.Copy()
        oImg.DrawGeometry(oGeom, 4326, Color.Red, If(oGeom.Dimension = NetTopologySuite.Geometries.Dimension.Point, PointSize, LineWidth))
        Return oImg
    End Function

    ''' <summary>
    ''' WHERE condition (tblDaten) for the FFH observations of a species at a place: with ChildOrte also at
    ''' its direct child places (an investigation area), with WholePeriod in every year of the six-year
    ''' reporting period of Jahr, else in Jahr only.
    ''' </summary>
    Public Function GetFFHBeobachtungenWhereClause(App As clsApplication, ID_Art As Integer, GUID_Ort As String, Jahr As Integer,
                                                   ChildOrte As Boolean, WholePeriod As Boolean) As String
        Dim oCnn As Object = App.Database.OLEDBConnection
        Dim oOrte As New List(Of String) From {FormatGUID_Std(GUID_Ort)}
        If ChildOrte Then oOrte.AddRange(GetChildOrteList(oOrte.ToList, App, "", True))
        Dim sOrte As String = String.Join(",", oOrte.Select(Function(g) FormatGUID(g, oCnn, ",", True)))
        Return "tblDaten.ID_Art=" & CInt(ID_Art) & " AND tblDaten.GUID_Ort IN (" & sOrte & ") AND tblDaten.Jahr IN (" & If(WholePeriod, GetFFHDataPeriodJahrInSQL(Jahr), CStr(CInt(Jahr))) & ")"
    End Function

End Class
