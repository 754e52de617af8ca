' Queries a geodata web service for three things: terrain elevation at a point, places matching a
' search text, and a place name for a point. Each method builds either a WCS GetCoverage URL or a
' GraphQL body and sends it through Application.NetObjects.RESTFunctions.GetResponse with a
' 60-second timeout. It then reads the body as UTF-8, turns the JSON into XML with JSONToXML and
' reads values by XPath. A failed request, an empty body or a failed conversion raises nothing and
' instead ends in a fixed result: -1000, an empty list or an empty string.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace Global.NORNERIO.ZalveLia.BaseClasses
	Public Class clsZalveLiaAPI
		Public Property Application As clsApplication
		Public Property Progress As Forms.frmProgress = Nothing
		Public Property CancelRequested As Boolean = False

#Region "Structures"
		''' <summary>
		''' One geocoding hit: its label and its WGS84 coordinates, with x as longitude and y as
		''' latitude.
		''' </summary>
		Public Structure udtGeoItemData
			Public name As String
			Public xWGS84 As Double
			Public yWGS84 As Double
		End Structure
#End Region

#Region "Initialisation"
		Public Sub New(Application As clsApplication)

			Me.Application = Application

		End Sub
#End Region

#Region "Public"
		Public Function GetElevation(xWGS84 As Double, yWGS84 As Double) As Integer
			Dim wres As Net.HttpWebResponse = Nothing
			Dim res As IO.StreamReader = Nothing
			Dim JSON As String = ""
			Dim sb As New Text.StringBuilder
			Dim xml As Xml.XmlDocument
			Dim value As String = ""

			sb.Append("https://api.geodata.example/v1/geodata/ows?service=WCS&version=2.0.1&request=GetCoverage&coverageId=geodata:glo-30_dem&format=application%2Fprs.coverage%2Bjson&")
			' Replacing the comma with a dot keeps the URL valid under cultures that write a
			' decimal comma, so 8,25 becomes 8.25.
			sb.Append("subset=Long(" & xWGS84.ToString.Replace(",", ".") & ")&subset=Lat(" & yWGS84.ToString.Replace(",", ".") & ")")

			Try

				wres = Application.NetObjects.RESTFunctions.GetResponse(sb.ToString, "GET", "", 60000, "application/json", Nothing, Nothing, "")

			Catch ex As Exception

				' -1000 is the result for every failure in this method.
				Return -1000

			End Try

			Using rStream = wres.GetResponseStream()

				res = New IO.StreamReader(rStream, Text.Encoding.UTF8)

				JSON = res.ReadToEnd()

			End Using

			If JSON.Trim = "" Then Return -1000

			xml = Application.NetObjects.Access.JSONToXML(JSON.Trim)
			If xml Is Nothing Then Return -1000

			If Not xml.SelectSingleNode("//ranges/ELEVATION-DATA/values") Is Nothing Then
				value = NZ(xml.SelectSingleNode("//ranges/ELEVATION-DATA/values").InnerText, "")
				If value.Trim = "" Then Return -1000
				' CInt below rounds halves to even, so 412.5 gives 412 and 413.5 gives 414.
				If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value.Trim) Then Return -1000

				' The service writes a dot for decimals, so the value is read with the invariant
				' culture and then rounded to Integer. "412.7" becomes 413.
				Return CInt(Double.Parse(value.Trim, Globalization.CultureInfo.InvariantCulture))
			Else
				Return -1000
			End If

		End Function
		Public Function GeocodingPlaces_GetCoordsFromName(FilterText As String, Optional ResultSize As Integer = 30) As List(Of udtGeoItemData)
			Dim wres As Net.HttpWebResponse = Nothing
			Dim JSON As String = ""
			Dim res As IO.StreamReader = Nothing
			Dim query As String = ""
			Dim xml As Xml.XmlDocument
			Dim xmlNodes As Xml.XmlNodeList
			Dim item As Xml.XmlNode
			Dim Items As New List(Of udtGeoItemData)
			Dim Item_ As udtGeoItemData
			Dim value As String = ""
			' The text is escaped twice because it sits in a GraphQL string inside a JSON string.
			' A backslash becomes four, which JSON reads as two and GraphQL as one. A quote
			' becomes three backslashes and a quote, which JSON reads as backslash-quote and
			' GraphQL as a plain quote. Nothing becomes an empty search text.
			Dim sFilterText As String = If(FilterText, "").Replace("\", "\\\\").Replace("""", "\\\""")

			query = "{""query"":""query { GeocodingPlacesGeoJSON( filter: { text: \""" & sFilterText & "\"" size: " & ResultSize & " } lang: \""de-de\"") { features { geometry { coordinates } properties { label country } } } }"", ""variables"":null }"


			Try

				wres = Application.NetObjects.RESTFunctions.GetResponse("https://api.geodata.example/graphql", "POST", query, 60000, "application/json", Nothing, Nothing, "")

			Catch ex As Exception

				' A failure gives an empty list, the same result as a search with no hits.
				Return Items

			End Try

			Using rStream = wres.GetResponseStream()

				res = New IO.StreamReader(rStream, Text.Encoding.UTF8)

				JSON = res.ReadToEnd()

			End Using

			If JSON.Trim = "" Then Return Items

			xml = Application.NetObjects.Access.JSONToXML(JSON.Trim)
			If xml Is Nothing Then Return Items

			xmlNodes = xml.SelectNodes("data/GeocodingPlacesGeoJSON/features")

			For Each item In xmlNodes

				If item.SelectSingleNode("geometry") Is Nothing Then Continue For
				' Features without exactly two coordinates nodes are skipped. The first node is
				' read as longitude and the second as latitude, which is the GeoJSON order.
				If Not item.SelectSingleNode("geometry").SelectNodes("coordinates").Count = 2 Then Continue For

				' Resets the structure so that no value carries over from the previous feature.
				Item_ = Nothing

				value = NZ(item.SelectSingleNode("geometry").SelectNodes("coordinates")(0).InnerText, "")
				If value.Trim = "" Then Continue For
				' A non-empty value that IsNumber rejects leaves the coordinate at 0, and the
				' feature is still added if it has a label.
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value.Trim) Then Item_.xWGS84 = Double.Parse(value.Trim, Globalization.CultureInfo.InvariantCulture)

				value = NZ(item.SelectSingleNode("geometry").SelectNodes("coordinates")(1).InnerText, "")
				If value.Trim = "" Then Continue For
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value.Trim) Then Item_.yWGS84 = Double.Parse(value.Trim, Globalization.CultureInfo.InvariantCulture)

				If item.SelectSingleNode("properties") Is Nothing Then Continue For
				If item.SelectSingleNode("properties").SelectSingleNode("label") Is Nothing Then Continue For
				value = NZ(item.SelectSingleNode("properties").SelectSingleNode("label").InnerText, "")
				If value.Trim = "" Then Continue For

				Item_.name = value.Trim

				Items.Add(Item_)

			Next

			Return Items
		End Function
		Public Function GeocodingPlaces_GetNameFromCoords(xWGS84 As Double, yWGS84 As Double) As String
			Dim wres As Net.HttpWebResponse = Nothing
			Dim JSON As String = ""
			Dim res As IO.StreamReader = Nothing
			Dim query As String = ""
			Dim xml As Xml.XmlDocument
			Dim xmlNodes As Xml.XmlNodeList
			Dim item As Xml.XmlNode
			Dim value As String = ""

			' Latitude is y and longitude is x. The layers list limits which kinds of place the
			' service may return.
			query = "{""query"":""query { GeocodingPlacesGeoJSON( reverseFilter: { pointLat: " & yWGS84.ToString.Replace(",", ".") & " pointLon: " & xWGS84.ToString.Replace(",", ".") & " layers: [venue borough coarse country county localadmin locality macrocounty macroregion region] } lang: \""de-de\"") {features {properties {label layer} } } }"",""variables"":null}"

			Try

				wres = Application.NetObjects.RESTFunctions.GetResponse("https://api.geodata.example/graphql", "POST", query, 60000, "application/json", Nothing, Nothing, "")

			Catch ex As Exception

				Return ""

			End Try

			Using rStream = wres.GetResponseStream()

				res = New IO.StreamReader(rStream, Text.Encoding.UTF8)

				JSON = res.ReadToEnd()

			End Using

			If JSON.Trim = "" Then Return ""

			xml = Application.NetObjects.Access.JSONToXML(JSON.Trim)
			If xml Is Nothing Then Return ""

			xmlNodes = xml.SelectNodes("data/GeocodingPlacesGeoJSON/features")

			' The first feature with a non-empty label wins, in the order the service returns
			' them. If none has one, the result is an empty string.
			For Each item In xmlNodes

				If item.SelectSingleNode("properties") Is Nothing Then Continue For

				If item.SelectSingleNode("properties").SelectSingleNode("label") Is Nothing Then Continue For
				value = NZ(item.SelectSingleNode("properties").SelectSingleNode("label").InnerText, "").trim
				If Not value.Trim = "" Then Return value

			Next

			Return ""
		End Function
#End Region

	End Class
End Namespace
