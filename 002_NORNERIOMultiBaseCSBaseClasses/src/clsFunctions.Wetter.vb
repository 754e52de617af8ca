' Turns one observation's weather record into a two-column table of label and value strings,
' adding a row only where the value's text is not blank.
Partial Public Class clsFunctions

    ''' <summary>
    ''' The stored weather of one observation as Bezeichnung/Wert rows (only filled values), for the
    ''' weather info list of the details panel.
    ''' </summary>
    Public Function GetWetterData(App As clsApplication, GUID_Daten As String) As DataTable
        Dim oTable As New DataTable
        oTable.Columns.Add("Bezeichnung", GetType(String))
        oTable.Columns.Add("Wert", GetType(String))
        Dim w As New clsBeobachtungWetter(App, GUID_Daten)
        ' CObj boxes each property so values of mixed types fit one list. The list order is the
        ' row order of the table.
        Dim Zeilen As New List(Of Tuple(Of String, Object)) From {
            Tuple.Create("Wetterzustand", CObj(w.Wetterzustand)), Tuple.Create("Temperatur (°C)", CObj(w.Temperatur)),
            Tuple.Create("Temperatur min. (°C)", CObj(w.TemperaturMin)), Tuple.Create("Temperatur max. (°C)", CObj(w.TemperaturMax)),
            Tuple.Create("Taupunkt (°C)", CObj(w.Taupunkt)), Tuple.Create("Niederschlag (mm)", CObj(w.Niederschlag)),
            Tuple.Create("Wind (km/h)", CObj(w.Wind)), Tuple.Create("Windrichtung (°)", CObj(w.WindRichtung)),
            Tuple.Create("Windböen (km/h)", CObj(w.WindMax)), Tuple.Create("Sonnenschein (min)", CObj(w.Sonnenschein)),
            Tuple.Create("Globalstrahlung", CObj(w.Globalstrahlung)), Tuple.Create("Luftfeuchte (%)", CObj(w.Luftfeuchte)),
            Tuple.Create("Luftdruck (hPa)", CObj(w.Luftdruck)), Tuple.Create("Bedeckung (%)", CObj(w.Bedeckung)),
            Tuple.Create("Sichtweite (m)", CObj(w.Sichtweite)), Tuple.Create("Zeitpunkt", CObj(w.WetterZeit)),
            Tuple.Create("Station", CObj(w.WetterStation)), Tuple.Create("Entfernung Station (m)", CObj(w.WetterStationDistanz)),
            Tuple.Create("Quelle", CObj(w.WetterQuelle))}
        For Each z In Zeilen
            ' A value that boxes to Nothing becomes "". A zero still prints as "0" and keeps its
            ' row.
            Dim s As String = If(z.Item2 Is Nothing, "", z.Item2.ToString())
            ' Whitespace-only text is dropped too, so a blank Quelle adds no row.
            If s.Trim() <> "" Then oTable.Rows.Add(z.Item1, s)
        Next
        ' The table can have no rows when every value is blank.
        Return oTable
    End Function

End Class
