' Queries the GeoNames web service for Wikipedia place search results and for terrain elevation at
' WGS84 coordinates. Search_Wikipedia builds a query URL and hands it to GetListFromURL, which
' fetches the XML reply and turns each entry into a GeoNameData record. GetElevation fetches a
' plain-text height per point and caches it per instance. Both paths build URLs from ServerURL and
' the user name and apply the optional Proxy before sending.
Imports System.Net
Imports System.Xml.XPath
Imports NORNERIO.Standard.BaseClasses

Public Class clsGeoNames

    Private _UserName As String = "YOUR_GEONAMES_USERNAME"
    Private _ServerURL As String = "https://secure.geonames.net"

    ''' <summary>
    ''' Dictionary zum Abfragen bereits gefundener Elevation-Properties
    ''' </summary>
    ''' <remarks></remarks>
    Private _Elevation As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Stays True once any elevation request times out, so from then on every uncached GetElevation
    ''' call returns 0 without contacting the server for the life of this instance.
    ''' </summary>
    Private _HasTimeOut As Boolean = False

    ''' <summary>
    ''' Proxy-Properties zur Kommunikation mit der Geonames-Datenbank
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Proxy As New clsProxyProperties

    Public Property ServerURL As String
        Get
            Return _ServerURL
        End Get
        Set(value As String)
            _ServerURL = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Username zur Kommunikation mit der Geonames-Datenbank
    ''' </summary>
    ''' <remarks></remarks>
    Public Property UserName As String
        Get
            Return _UserName
        End Get
        Set(value As String)
            _UserName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Members not found or not numeric in the reply keep their defaults, so elevation and
    ''' coordinates read 0 when missing.
    ''' </summary>
    Public Structure GeoNameData
        Dim title As String
        Dim summary As String
        Dim elevation As Integer
        Dim xWGS84 As Double
        Dim yWGS84 As Double
    End Structure

    ''' <summary>
    ''' Any failure, non-OK status or exception returns an empty list, so callers cannot tell an
    ''' error from a search with no hits.
    ''' </summary>
    Private Function GetListFromURL(URL As String) As List(Of GeoNameData)
        Dim NumCalls As Integer = 0
        Dim listgn As New List(Of GeoNameData)

        NumCalls += 1
        If NumCalls > 5 Then Return listgn

        Dim request As HttpWebRequest = WebRequest.Create(URL)

        'Set the Proxy properties (Note, yu can set system-wide proxy setting in the app config file
        If Me.Proxy IsNot Nothing Then request.Proxy = Me.Proxy.Proxy

        request.PreAuthenticate = True
        ' NumCalls is 1 here, giving a timeout of 1 * 500 + 500 = 1000 ms.
        request.Timeout = NumCalls * 500 + 500

        Dim Response As HttpWebResponse = Nothing

        Try
            Response = request.GetResponse
            If Response.StatusCode <> HttpStatusCode.OK Then
                Response.Close()
                Return listgn
            End If
        Catch ex As Exception
            'Wenn Response nicht geliefert wird dann ist Dokument fertig
            Return listgn
        End Try

        'Response geliefert --> jetzt untersuchen
        Dim xdoc As XPathDocument
        ' XPathDocument reads the whole stream when constructed, so the navigator still works
        ' after the Using block disposes the response.
        Using Response
            xdoc = New XPathDocument(Response.GetResponseStream)
        End Using
        Dim xnav As XPathNavigator = xdoc.CreateNavigator
        xnav.MoveToRoot()

        ' "//entry" matches entry elements at any depth; the child names below are read relative
        ' to each match.
        Dim xitr As XPathNodeIterator = xnav.Select("//entry")


        Do While xitr.MoveNext
            Dim gnd As New GeoNameData
            If xitr.Current.SelectSingleNode("title") IsNot Nothing Then gnd.title = xitr.Current.SelectSingleNode("title").Value
            If xitr.Current.SelectSingleNode("summary") IsNot Nothing Then gnd.summary = xitr.Current.SelectSingleNode("summary").Value
            If xitr.Current.SelectSingleNode("elevation") IsNot Nothing Then If clsGlobalFunctions.IsNumber(xitr.Current.SelectSingleNode("elevation").InnerXml) Then gnd.elevation = CInt(xitr.Current.SelectSingleNode("elevation").InnerXml)
            ' The service writes decimals with a dot, which is swapped for a comma before CDbl_DE
            ' converts it, e.g. "7.5" becomes "7,5".
            If xitr.Current.SelectSingleNode("lng") IsNot Nothing Then If clsGlobalFunctions.IsNumber(xitr.Current.SelectSingleNode("lng").InnerXml) Then gnd.xWGS84 = clsGlobalFunctions.CDbl_DE(xitr.Current.SelectSingleNode("lng").InnerXml.Replace(".", ","))
            If xitr.Current.SelectSingleNode("lat") IsNot Nothing Then If clsGlobalFunctions.IsNumber(xitr.Current.SelectSingleNode("lat").InnerXml) Then gnd.yWGS84 = clsGlobalFunctions.CDbl_DE(xitr.Current.SelectSingleNode("lat").InnerXml.Replace(".", ","))

            ' Entries whose longitude and latitude are both 0, including those whose coordinates
            ' were missing or non-numeric, are left out.
            If gnd.xWGS84 <> 0 Or gnd.yWGS84 <> 0 Then
                listgn.Add(gnd)
            End If
        Loop

        Return listgn
    End Function

    ''' <summary>
    ''' Only lowercase umlauts and ß are replaced, so "Köln" is sent as "Koeln" while an initial "Ä"
    ''' stays unchanged; the language is fixed to German.
    ''' </summary>
    Public Function Search_Wikipedia(Geoname As String, Optional MaxRows As Integer = 10) As List(Of GeoNameData)
        'the search is not very intelligent, do some replacing in order to achieve better results
        Geoname = Geoname.Replace("ö", "oe")
        Geoname = Geoname.Replace("ä", "ae")
        Geoname = Geoname.Replace("ü", "ue")
        Geoname = Geoname.Replace("ß", "ss")

        Dim URL As String = ServerURL & "/wikipediaSearch?q=" & Uri.EscapeDataString(Geoname) & "&maxRows=" & MaxRows & "&username=" & _UserName & "&lang=de"

        Return GetListFromURL(URL)
    End Function

    ''' <summary>
    ''' Gibt den Höhenwert zu einer WGS84 Position zurück
    ''' </summary>
    ''' <param name="xWGS84">X-Koordinate zur Ermittlung der Höhe</param>
    ''' <param name="yWGS84">Y-Koordinate zur Ermittlung der Höhe</param>
    ''' <param name="sError">Fehlermeldung</param>
    ''' <returns></returns>
    ''' <remarks>siehe auch http://www.geonames.org/export/web-services.html in der Web Services Section </remarks>
    Public Function GetElevation(xWGS84 As Double, yWGS84 As Double, ByRef sError As String) As Integer
        If _Elevation Is Nothing Then _Elevation = New Dictionary(Of String, Integer)
        ' The cache key joins both values formatted with up to eight decimals in the current
        ' culture, e.g. 7.5 and 51.25 give "7.5-51.25" under a dot culture.
        Dim key As String = xWGS84.ToString("#.########") & "-" & yWGS84.ToString("#.########")

        If _Elevation.ContainsKey(key) Then
            Return _Elevation.Item(key)
        End If
        If _HasTimeOut = True Then
            Return 0
        End If

        ' Default ToString uses the current culture, so a comma separator, as in German, is
        ' replaced by the dot the query string needs.
        Dim URL As String = ServerURL & "/srtm3?lat=" & yWGS84.ToString.Replace(",", ".") & "&lng=" & xWGS84.ToString.Replace(",", ".") & "&username=" & _UserName

        Dim l_request As HttpWebRequest
        Dim l_response As HttpWebResponse
        Dim l_str_response As String
        Dim l_res_stream As System.IO.Stream

        ' Up to three attempts with timeouts of 1000, 1500 and 2000 ms; only a non-OK status moves
        ' to the next attempt, while an exception or a completed reply ends the loop.
        For i = 1 To 3
            l_request = WebRequest.Create(URL)

            'Set the Proxy properties (Note, yu can set system-wide proxy setting in the app config file
            If Me.Proxy IsNot Nothing Then l_request.Proxy = Me.Proxy.Proxy

            l_request.PreAuthenticate = True
            l_request.Timeout = i * 500 + 500

            Try
                l_response = l_request.GetResponse
                If l_response.StatusCode <> HttpStatusCode.OK Then
                    l_response.Close()
                    Continue For
                End If
            Catch ex As Exception
                ' A timeout is recognised by the status of the web exception.
                If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Status = WebExceptionStatus.Timeout Then
                    _HasTimeOut = True
                End If
                sError = ex.Message
                Return 0
            End Try

            l_res_stream = l_response.GetResponseStream
            Dim sr = New System.IO.StreamReader(l_res_stream, System.Text.Encoding.UTF8)
            l_str_response = sr.ReadToEnd.Trim
            sr.Close()
            l_response.Close()

            If clsGlobalFunctions.IsNumber(l_str_response) Then
                ' The sign is dropped and heights above 9000 are reported as 0, e.g. "-15" yields
                ' 15. Only numeric replies are cached; an error text is passed back through sError
                ' and the point is asked for again on the next call.
                Dim elev As Integer = Math.Abs(CInt(l_str_response))
                If elev > 9000 Then elev = 0
                _Elevation.Add(key, elev)
                Return elev
            Else
                sError = l_str_response
                Return 0
            End If
        Next

        Return 0
    End Function

End Class
