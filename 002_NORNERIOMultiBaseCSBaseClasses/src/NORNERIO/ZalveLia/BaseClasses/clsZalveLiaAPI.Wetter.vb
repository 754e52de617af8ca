Imports NORNERIO.Standard.Components

Namespace Global.NORNERIO.ZalveLia.BaseClasses
	Partial Public Class clsZalveLiaAPI

		''' <summary>Weather at a place and time as the weather service reports it; Success is False when nothing came back.</summary>
		Public Structure udtWetterData
			Public Success As Boolean
			Public WetterBezug As String
			Public WetterZeit As Date?
			Public WetterIcon As String
			Public WetterMesstyp As String
			Public WetterQuelle As String
			Public WetterStation As String
			Public WetterStationID As String
			Public WetterStationWMO As String
			Public WetterStationHoehe As Double?
			Public WetterStationLat As Double?
			Public WetterStationLon As Double?
			Public WetterStationDistanz As Integer?
			Public Wetterzustand As String
			Public Temperatur As Double?
			Public TemperaturMin As Double?
			Public TemperaturMax As Double?
			Public Taupunkt As Double?
			Public Niederschlag As Double?
			Public Wind As Double?
			Public WindRichtung As Integer?
			Public WindMax As Double?
			Public WindMaxRichtung As Integer?
			Public Sonnenschein As Double?
			Public Globalstrahlung As Double?
			Public Luftfeuchte As Integer?
			Public Luftdruck As Double?
			Public Bedeckung As Integer?
			Public Sichtweite As Integer?
		End Structure

		''' <summary>
		''' Asks the weather service for the hour of Datum at the given point (first reported hour
		''' and its station). Any failure gives Success = False.
		''' </summary>
		Public Function Weather_GetWeatherData(xWGS84 As Double, yWGS84 As Double, Datum As Date) As udtWetterData
			Dim Ergebnis As New udtWetterData
			Dim inv = Globalization.CultureInfo.InvariantCulture
			Dim sUrl As String = "https://api.geodata.example/v1/weather?lat=" & yWGS84.ToString(inv) & "&lon=" & xWGS84.ToString(inv) &
				"&date=" & Datum.ToString("yyyy-MM-ddTHH:mm", inv) & "&last_date=" & Datum.AddHours(1).ToString("yyyy-MM-ddTHH:mm", inv)
			Dim JSON As String
			Try
				Using wres = Application.NetObjects.RESTFunctions.GetResponse(sUrl, "GET", "", 60000, "application/json", Nothing, Nothing, "")
					Using res As New IO.StreamReader(wres.GetResponseStream(), Text.Encoding.UTF8)
						JSON = res.ReadToEnd()
					End Using
				End Using
			Catch ex As Exception
				Return Ergebnis
			End Try
			If JSON Is Nothing OrElse JSON.Trim = "" Then Return Ergebnis
			Dim xml = Application.NetObjects.Access.JSONToXML(JSON.Trim)
			If xml Is Nothing Then Return Ergebnis
			Dim w = xml.SelectSingleNode("//weather")
			If w Is Nothing Then Return Ergebnis
			Dim q = xml.SelectSingleNode("//sources")
			Dim T = Function(n As Xml.XmlNode, name As String) If(n?.SelectSingleNode(name) Is Nothing, "", n.SelectSingleNode(name).InnerText)
			Dim D = Function(n As Xml.XmlNode, name As String) As Double?
						Dim v As Double
						If Double.TryParse(T(n, name), Globalization.NumberStyles.Float, inv, v) Then Return v
						Return Nothing
					End Function
			Dim I = Function(n As Xml.XmlNode, name As String) As Integer?
						Dim v = D(n, name)
						If v.HasValue Then Return CInt(Math.Round(v.Value))
						Return Nothing
					End Function
			With Ergebnis
				Dim dZeit As Date
				If Date.TryParse(T(w, "timestamp"), inv, Globalization.DateTimeStyles.None, dZeit) Then .WetterZeit = dZeit
				.WetterBezug = "Stunde"
				.Wetterzustand = T(w, "condition")
				.WetterIcon = T(w, "icon")
				.Temperatur = D(w, "temperature")
				.Taupunkt = D(w, "dew_point")
				.Niederschlag = D(w, "precipitation")
				.Wind = D(w, "wind_speed")
				.WindRichtung = I(w, "wind_direction")
				.WindMax = D(w, "wind_gust_speed")
				.WindMaxRichtung = I(w, "wind_gust_direction")
				.Sonnenschein = D(w, "sunshine")
				.Globalstrahlung = D(w, "solar")
				.Luftfeuchte = I(w, "relative_humidity")
				.Luftdruck = D(w, "pressure_msl")
				.Bedeckung = I(w, "cloud_cover")
				.Sichtweite = I(w, "visibility")
				.WetterStation = T(q, "station_name")
				.WetterStationID = T(q, "dwd_station_id")
				.WetterStationWMO = T(q, "wmo_station_id")
				.WetterStationHoehe = D(q, "height")
				.WetterStationLat = D(q, "lat")
				.WetterStationLon = D(q, "lon")
				.WetterStationDistanz = I(q, "distance")
				.WetterMesstyp = T(q, "observation_type")
				.WetterQuelle = "ZalveLia"
				.Success = True
			End With
			Return Ergebnis
		End Function

	End Class
End Namespace
