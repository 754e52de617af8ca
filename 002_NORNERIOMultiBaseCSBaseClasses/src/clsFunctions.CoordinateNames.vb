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

    ''' <summary>
    ''' WGS84-Koordinate einer Beobachtungszeile für Exporte; mit Herausgabe wird ein Punkt gröberer Herausgabegenauigkeit
    ''' auf die Mitte seines TK25-Quadranten (Genauigkeit 2) bzw. seines TK25-Blattes (ab 3) gesetzt.
    ''' </summary>
    Public Function GetExportCoordinate(ByVal App As clsApplication, ByVal Row As DataRow, ByVal IsUseHerausgabe As Boolean) As NetTopologySuite.Geometries.Coordinate
        Dim x As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(Row.Item("xWGS84"), 0))
        Dim y As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(Row.Item("yWGS84"), 0))
        If Not IsUseHerausgabe OrElse (x = 0.0 AndAlso y = 0.0) Then Return New NetTopologySuite.Geometries.Coordinate(x, y)
        Dim Genauigkeit As Integer = 0
        If Row.Table.Columns.Contains("ID_Herausgabegenauigkeit") Then Genauigkeit = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Herausgabegenauigkeit"), 0))
        If Genauigkeit = 0 Then Genauigkeit = App.NetObjects.ArtData.ArtDataHerausgabe(CInt(clsGlobalFunctions.NZ(Row.Item("ID_Art"), 0))).Get_ID_Herausgabegenauigkeit(App.System.Bundesland)
        If Genauigkeit <= 1 Then Return New NetTopologySuite.Geometries.Coordinate(x, y)
        Dim dX As Double = If(Genauigkeit = 2, 1.0 / 12.0, 1.0 / 6.0)
        Dim dY As Double = If(Genauigkeit = 2, 0.05, 0.1)
        Return New NetTopologySuite.Geometries.Coordinate((Math.Floor(x / dX) + 0.5) * dX, (Math.Floor(y / dY) + 0.5) * dY)
    End Function

    ''' <summary>Englischer Name des Kontinents eines Landes (wie GetLaenderEnglishName); leer, wenn das Land unbekannt ist.</summary>
    Public Function GetContinentEnglishName(ByVal Land As String) As String
        If GetLaenderEnglishName(Land) <> "" Then Return "Europe"
        Return ""
    End Function

End Class
