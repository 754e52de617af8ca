Partial Public Class clsFunctions

    ''' <summary>
    ''' Ortsbezeichnung zu WGS84-Koordinaten über die Geocoding-Abfrage der Web-API; "" wenn keine gefunden.
    ''' </summary>
    Public Function GetNameFromCoords(ByVal App As clsApplication, ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ShowMessages As Boolean) As String
        Try
            Return NZ(New clsMultiBaseCSAPI(App).GeocodingPlaces_GetNameFromCoords(xWGS84, yWGS84), "").ToString()
        Catch ex As Exception
            If ShowMessages Then App.ShowMsgBox_Error(App.Version.AppTitle, ex.Message)
            Return ""
        End Try
    End Function

End Class
