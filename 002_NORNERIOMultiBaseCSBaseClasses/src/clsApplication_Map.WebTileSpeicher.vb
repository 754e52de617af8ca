Partial Public Class clsApplication_Map

    ''' <summary>The tile store of the WebTile map control: the WebTileServer database when one is set and known, else the file cache.</summary>
    Public ReadOnly Property WebTile_Speicher As NORNERIO.Standard.WebTile.Kacheln.IKachelSpeicher
        Get
            Dim Fehler As String = ""
            Dim Speicher = NORNERIO.Standard.GIS.clsFunctions.GetWebTileServerSpeicher(_App.Parameter.ConnectionStringWebTileServer.Value, Fehler)
            If Speicher IsNot Nothing Then Return Speicher
            Return NORNERIO.Standard.GIS.clsFunctions.GetWebTileFileSpeicher(_App.Parameter.WebTileFileCache.Value)
        End Get
    End Property

End Class
