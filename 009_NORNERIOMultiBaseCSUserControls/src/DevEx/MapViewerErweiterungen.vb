Imports System.Runtime.CompilerServices

Namespace DevEx
''' <summary>
''' The application-bound calls the DevEx pages make on the GIS MapViewer (as BaseClasses.GMapViewer offers them
''' for the GMapViewer): settings from the application, the observation point with its place, refresh with the
''' raster type of the options.
''' </summary>
Public Module MapViewerErweiterungen

    Private ReadOnly _Apps As New ConditionalWeakTable(Of Standard.GIS.MapViewer, BaseClasses.clsApplication)

    <Extension()>
    Public Sub SetApplication(oViewer As Standard.GIS.MapViewer, Application As BaseClasses.clsApplication, RegistryName As String)
        _Apps.Remove(oViewer)
        If Application Is Nothing Then Return
        _Apps.Add(oViewer, Application)
        oViewer.RegistryName = RegistryName
        If RegistryName.Trim = "" OrElse Application.Database.DBMS = Standard.BaseClasses.Enums.eDBMS.eUnbekannt Then Return
        With oViewer
            .AppTitle = Application.Version.AppTitle
            .AppType = Application.Version.AppType
            .ServerCacheConnectionString = Application.Parameter.ConnectionStringWebTileServer.Value
            .FileCacheFolder = Application.Parameter.WebTileFileCache.Value
            .Proxy = Application.Proxy.Proxy
            .IsCacheUsed = Application.Map.GMap_IsCacheUsed
            .IsNoCheckWebConnection = Application.Optionen.LocalizationSettings.IsNoCheckWebConnection
            .ClearWMTSProvider()
            .AddWMTSProvider(Application.Database.OLEDBConnection, Application.System.WMTSDataFolder, Application.System.WMSDataFolder, Application.System.MapTilesDataFolder)
            .ClearWMSServices()
            .AddWMSServices(Application.Database.OLEDBConnection, Application.System.WMSDataFolder)
            .InitControl(True)
        End With
    End Sub

    ''' <summary>
    ''' Sets the observation point and draws the assigned place (loaded by GUID when none is given) unless it is
    ''' a point on the observation itself. Nothing happens without an application.
    ''' </summary>
    <Extension()>
    Public Sub AddBeobachtung(oViewer As Standard.GIS.MapViewer, xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, oGeometryOrt As NetTopologySuite.Geometries.Geometry)
        Dim oApp As BaseClasses.clsApplication = Nothing
        If Not _Apps.TryGetValue(oViewer, oApp) Then Return
        If oGeometryOrt Is Nothing AndAlso Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
            oGeometryOrt = oApp.NetObjects.Functions.GetGeometryFromGUID_Ort(oApp.Database, GUID_Ort)
        End If
        oViewer.SetFundpunkt(xWGS84, yWGS84)
        If oGeometryOrt IsNot Nothing AndAlso (xWGS84 <> 0 OrElse yWGS84 <> 0) AndAlso oGeometryOrt.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.Point Then
            If Math.Round(oGeometryOrt.Coordinates(0).X, 10) = Math.Round(xWGS84, 10) AndAlso Math.Round(oGeometryOrt.Coordinates(0).Y, 10) = Math.Round(yWGS84, 10) Then oGeometryOrt = Nothing
        End If
        If oGeometryOrt IsNot Nothing Then oViewer.AddGeometrie("Beobachtung_Ort", oGeometryOrt, 4326, , "Zugeordneter Ort")
    End Sub

    <Extension()>
    Public Sub RefreshMap(oViewer As Standard.GIS.MapViewer, DoReloadMap As Boolean, DoReloadTiles As Boolean)
        Dim oApp As BaseClasses.clsApplication = Nothing
        If Not _Apps.TryGetValue(oViewer, oApp) Then Return
        oViewer.RasterType = oApp.Optionen.ViewSettings.RasterType
        oViewer.RefreshMap(DoReloadMap OrElse DoReloadTiles)
    End Sub

End Module
End Namespace
