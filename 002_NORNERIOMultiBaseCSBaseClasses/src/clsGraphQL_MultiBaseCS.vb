' Turns WGS84 coordinates into a place name by posting a GraphQL reverse-geocoding query to a web
' service. The REST helper is created on first use of RESTFunction, using the application
' reference given to the constructor. The method builds the query, reads the response as UTF-8
' text, converts the JSON to XML and returns the first non-blank feature label. A failed request,
' an empty reply or no usable label all yield an empty string.
Imports System.Runtime.InteropServices

Imports Oracle.ManagedDataAccess.Types

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.PropertyGrid

Imports DotSpatial.Data

Imports NORNERIO.Standard.RessourcenFiles.My.Resources

Imports System.Web
Imports System.IO
Imports System.IO.Compression
Imports System.Data.OleDb
Imports System.Text
Imports System.Xml

Imports NORNERIO.MultiBaseCS.Tables
Imports System.Net
Imports System.Drawing

Imports ICSharpCode.SharpZipLib.Zip

Imports Newtonsoft.Json
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Klasse zum Aufrufen von Rest-APIs
''' </summary>
Public Class clsGraphQL_MultiBaseCS

  Private _Func As clsREST_Functions = Nothing

  ''' <summary>
  ''' Referenz auf das Applikationsobjekt
  ''' </summary>
  Public Property Application As clsApplication

  Public Property Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing

  Public Property CancelRequested As Boolean = False

  Public ReadOnly Property RESTFunction As clsREST_Functions
    Get
      ' The helper is built lazily and kept, so Application should be set before the first access.
      If _Func Is Nothing Then
        _Func = New clsREST_Functions(Application)
      End If
      Return _Func
    End Get
  End Property

  ''' <summary>
  ''' Konstruktor
  ''' </summary>
  Public Sub New(Application As clsApplication)
    Me.Application = Application
  End Sub

  Public Function Geonames_GetNameFromCoords(xWGS84 As Double, yWGS84 As Double) As String

    Dim _Response As HttpWebResponse = Nothing
    Dim _Antwort As String = ""

    Dim _SReader As System.IO.StreamReader = Nothing
    Dim _Input As String = ""

    ' ToString follows the current culture, so a German value like 51,5 is rewritten to 51.5 for
    ' the query; y goes in as latitude, x as longitude.
    _Input = "{""query"":""query { GeocodingPlacesGeoJSON( reverseFilter: { pointLat: " + yWGS84.ToString.Replace(",", ".") + " pointLon: " + xWGS84.ToString.Replace(",", ".") + " layers: [venue borough coarse country county localadmin locality macrocounty macroregion region] } lang: \""de-de\"") {features {properties {label layer} } } }"",""variables"":null}"

    Try
      _Response = RESTFunction.GetResponse("https://api.geocoder.example/graphql", "POST", _Input, 60000, "application/json", Nothing, Nothing)
    Catch ex As Exception
      ' Any exception from the request is swallowed, and the caller only sees an empty name.
      Return ""
    End Try

    Using dataStream As Stream = _Response.GetResponseStream

      _SReader = New StreamReader(dataStream, System.Text.Encoding.UTF8)

      _Antwort = _SReader.ReadToEnd

    End Using

    If _Antwort.Trim = "" Then
      Return ""
    End If

    Dim _Doc As XmlDocument = Application.NetObjects.Access.JSONToXML(_Antwort.Trim)

    Dim _Records As XmlNodeList

    Dim _Name = ""

    ' Each element of the JSON features array becomes one node here.
    _Records = _Doc.SelectNodes("data/GeocodingPlacesGeoJSON/features")

    For Each _Record As XmlNode In _Records

      _Name = clsGlobalFunctions.NZ(_Record.SelectSingleNode("properties").SelectSingleNode("label").InnerText, "").trim

      ' Features with blank labels are skipped, so the first non-blank one is returned.
      If _Name.Trim <> "" Then
        Return _Name
      End If
    Next

    Return ""

  End Function


End Class
