Partial Public Class clsApplication_NetObjects

    ''' <summary>The web tile services of the session (WMTS, then WMS), as GetWMTSProvider gathers them, for the WebTile map control.</summary>
    Public Function GetWebTileDienste() As NORNERIO.Standard.GIS.clsWebTileDienste
        Dim Dienste As New NORNERIO.Standard.GIS.clsWebTileDienste
        Dienste.AddWMTSProvider(Application.Database.OLEDBConnection, Application.System.WMTSDataFolder, Application.System.MapTilesDataFolder, Application.Version.AppType)
        Dienste.AddWMSProvider(Application.Database.OLEDBConnection, Application.System.WMSDataFolder)
        Return Dienste
    End Function

End Class
