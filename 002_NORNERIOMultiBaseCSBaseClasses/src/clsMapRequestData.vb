''' <summary>
''' Daten für einen BundeslandMapRequest
''' </summary>
Public Class clsMapRequestData

#Region "Membervariables"

    Private _Acc As New NORNERIO.Standard.Components.clsAccess
    ''' <summary>
    ''' The raw value as last set, untrimmed; empty means no connection is configured.
    ''' </summary>
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' This holds the trimmed connection string that _Connection was last built from, or tried to
    ''' be built from. It is empty until the first attempt.
    ''' </summary>
    Private _ConnectionStringConnection As String = ""
    ''' <summary>
    ''' This is typed as Object because its concrete type comes from
    ''' clsMapServerFunctions.GetConnection.
    ''' </summary>
    Private _Connection As Object = Nothing

#End Region

#Region "Properties"


    ''' <summary>
    ''' Bildbreite in Pixel
    ''' </summary>
    Public Property Width As Integer = 0

    ''' <summary>
    ''' Bildhöhe in Pixel
    ''' </summary>
    Public Property Height As Integer = 0

    ''' <summary>
    ''' Ziel-EPSG
    ''' </summary>
    Public Property EPSG As Integer = 4326

    ''' <summary>
    ''' WGS84-X-MinWert
    ''' </summary>
    Public Property xMinWGS84 As Double = 0

    ''' <summary>
    ''' WGS84-Y-MinWert
    ''' </summary>
    Public Property yMinWGS84 As Double = 0

    ''' <summary>
    ''' WGS84-X-MaxWert
    ''' </summary>
    Public Property xMaxWGS84 As Double = 0

    ''' <summary>
    ''' WGS84-Y-MaxWert
    ''' </summary>
    Public Property yMaxWGS84 As Double = 0

    ''' <summary>
    ''' EPSG-X-MinWert
    ''' </summary>
    Public Property xMinEPSG As Double = 0

    ''' <summary>
    ''' EPSG-Y-MinWert
    ''' </summary>
    Public Property yMinEPSG As Double = 0

    ''' <summary>
    ''' EPSG-X-MaxWert
    ''' </summary>
    Public Property xMaxEPSG As Double = 0

    ''' <summary>
    ''' EPSG-Y-MaxWert
    ''' </summary>
    Public Property yMaxEPSG As Double = 0

    ''' <summary>
    ''' X-Auflösung
    ''' </summary>
    Public Property BaX As Double = 0

    ''' <summary>
    ''' Y-Auflösung
    ''' </summary>
    Public Property BaY As Double = 0

    ''' <summary>
    ''' wird für die Verarbeitung und eventuell für die Cachefähigkeit zur einmaligen Verarbeitung verwendet
    ''' </summary>
    Public Property WhereClause As String = ""

    ''' <summary>
    ''' wird für die Verarbeitung und eventuell für die Cachefähigkeit zur einmaligen Verarbeitung verwendet
    ''' </summary>
    Public Property WhereClauseOrte_SQLServer As String = ""

    ''' <summary>
    ''' wird für die Verarbeitung und eventuell für die Cachefähigkeit zur einmaligen Verarbeitung verwendet
    ''' </summary>
    Public Property WhereClauseOrte_Oracle As String = ""

    ''' <summary>
    ''' wird für die Verarbeitung und eventuell für die Cachefähigkeit zur einmaligen Verarbeitung verwendet
    ''' </summary>
    Public Property WhereClauseOrte_PostGreSQL As String = ""

    ''' <summary>
    ''' die anzuzeigenden Layer
    ''' </summary>
    Public Property GUID_Layers As New List(Of String)

    ''' <summary>
    ''' die zugeörigen Names zu GUID_Layers
    ''' </summary>
    ''' <remarks>für Mapserver</remarks>
    Public Property GUID_LayersCaption As New List(Of String)
    ''' <summary>
    ''' Die Layer auf denene ein Query ausgeführt werden soll
    ''' </summary>
    Public Property GUID_QueryLayers As New List(Of String)
    ''' <summary>
    ''' Transparenz
    ''' </summary>
    Public Property IsTransparent As Boolean = False

    Public Property FeatureCountQuery As Integer = 0

    ''' <summary>
    ''' Anzahl an Features die angezeigt werden, ausgehend von der gesuchten Punktdaten. Dieses ist nur bei einem GetFeaturesQuery verfügbar, da es bei einem GeoItemsQuery nur das erste Objekt (Höchste Layerordnung, unbesehen der Objektgröße) übergeben wird
    ''' </summary>
    Public Property FeatureCountFeatures As Integer = 0


    ''' <summary>
    ''' X-Wert eines Queryobjektes, der alle Data-Geometrien pro Extent durchsucht
    ''' </summary>
    Public Property xQueryPoint As Double = 0.0

    ''' <summary>
    ''' Y-Wert eines Queryobjektes, der alle Data-Geometrien pro Extent durchsucht
    ''' </summary>
    Public Property yQueryPoint As Double = 0.0

    ''' <summary>
    ''' WGS84-X-MinWert des QueryPoints
    ''' </summary>
    Public Property xMinWGS84Query As Double = 0

    ''' <summary>
    ''' WGS84-Y-MinWert des QueryPoints
    ''' </summary>
    Public Property yMinWGS84Query As Double = 0

    ''' <summary>
    '''  WGS84-X-MaxWert des QueryPoints
    '''  </summary>
    Public Property xMaxWGS84Query As Double = 0

    ''' <summary>
    '''  WGS84-Y-MaxWert des QueryPoints
    '''  </summary>
    Public Property yMaxWGS84Query As Double = 0

    ''' <summary>
    '''  Format der Response. Dieses war ursprünglich hier als Rückgabe gedacht
    '''  </summary>
    Public Property Format As String = ""

    ''' <summary>
    '''  Format der Response. Die Info
    '''  </summary>
    Public Property InfoFormat As String = ""

    ''' <summary>
    ''' Verweis auf die MapServerUrl
    ''' </summary>
    Public Property BasisURL As String = ""

    ''' <summary>
    ''' Enthält den Filter, der für die DataGeometrie erstellt wurde, die eine erweiterte find-Geometrie enthält
    ''' </summary>
    Public Property Filter As String = ""

    ''' <summary>
    ''' Enthält ternär die X-Koordinate, die Y-Koordinate und die Plausibilitäten, werden alle 3 -1, dann liegen keine Beobachtungen vor
    ''' </summary>
    Public Property QueryString As String = ""

    ''' <summary>
    ''' Die IP-Adresse des Anwenders
    ''' </summary>
    Public Property IPAdress As String = ""

    ''' <summary>
    ''' Service: At, Orte, ...
    ''' </summary>
    Public Property Service As String = ""

    ''' <summary>
    ''' Request: Query, GetMap, ...
    ''' </summary>
    Public Property Request As String = ""

    ''' <summary>
    ''' Zum Zählen der Anzahl der Beobachtungen, die für eine Lokalisierung der Objekte notwendig ist (Ermittlung der Anzahl der drei verschiedenen Typen)
    ''' </summary>
    Public Property ResultBeobachtungen As Integer = 0

    ''' <summary>
    ''' Zum Zählen der Anzahl der Orte, die für eine Lokalisierung der Objekte notwendig ist (Ermittlung der Anzahl der drei verschiedenen Typen)
    ''' </summary>
    Public Property ResultOrte As Integer = 0
  


    ''' <summary>
    '''  die Gesamtanzahl der ausgegebenen Geometrien
    '''  </summary>
    Public Property ResultLength As Integer = 0

    ''' <summary>
    ''' die anzuzeigenden Layer
    ''' </summary>
    Public Property Layers As String = ""

    ''' <summary>
    ''' Benutzerkennung einer autorisierten Person
    ''' </summary>
    Public Property Credentials_Username As String = ""

    ''' <summary>
    ''' Passwort einer autorisierten Person
    ''' </summary>
    Public Property Credentials_Password As String = ""

    ''' <summary>
    ''' Verweis auf einen dem Mapserver bekannte Art (Pflanze oder Tier)
    ''' </summary>
    Public Property ID_Art As Integer = 0

    ''' <summary>
    ''' Systemcode der Art cf. gkds.de
    ''' </summary>
    Public Property SystemCode As String = ""

    ''' <summary>
    ''' Verweis auf eine dem Mapserver bekannter Kategorie async
    ''' </summary>
    Public Property ID_Kategorie As Integer = 0

    ''' <summary>
    ''' Verweis aug eine dem Mapserver bekannte Gruppe: gbif, ...
    ''' </summary>
    Public Property ID_Gruppe As Integer = 0

    ''' <summary>
    ''' Verweis auf eine dem Mapserver bekannt Ort Arttyp
    ''' </summary>
    Public Property ID_Ortstyp As Integer = 0

    ''' <summary>
    ''' Verweis auf eine übergeordnete Kategorie bzgl. System
    ''' </summary>
    Public Property GUID_Parent As String = ""

    ''' <summary>
    ''' Verweis auf einen Datensatz der tGIS_Bundesland
    ''' </summary>
    Public Property ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender

    ''' <summary>
    ''' Verweis auf eine GUID_Collector
    ''' </summary>
    Public Property IDsSensitiveSpecies As String = ""
    ''' <summary>
    ''' Dieses ist fürs ReverseMapping in der Anwendung von interesse
    ''' </summary>
    Public Property PhysicalPath As String = ""
#End Region

    ''' <summary>
    ''' Wenn ConnectionString_GeoItems geaendert wird, dann wird initialisiert!
    ''' </summary>
    Public ReadOnly Property Connection_GeoItems As Object
        Get
            ' Both values are compared trimmed, so a change that only adds or removes surrounding
            ' whitespace does not reopen the connection. While both are empty, as they are at
            ' construction, no connection is ever attempted.
            If (_ConnectionString.Trim <> _ConnectionStringConnection.Trim) Then

                Try
                    ' A new helper is created on each reconnect; it is only needed to build the
                    ' connection.
                    Dim MapServerFunctions As New clsMapServerFunctions
                    ' The trimmed string is recorded before the connection is opened, so a failed
                    ' attempt still counts as done. Later reads then return Nothing and do not
                    ' retry until ConnectionString_GeoItems is set to a different value.
                    _ConnectionStringConnection = _ConnectionString.Trim
                    _Acc.CloseConnection(_Connection, True)
                    _Connection = Nothing
                    _Connection = MapServerFunctions.GetConnection(_ConnectionString.Trim)
                    ' The connection is opened through the instance's own _Acc, so one request
                    ' object owns both the access helper and the connection it opened.
                    _Acc.OpenConnection(_Connection)
                Catch ex As Exception
                    ' Any failure in creating or opening leaves the cached connection as Nothing
                    ' instead of raising, so callers must check the returned value.
                    Try
                        _Acc.CloseConnection(_Connection, True)
                    Catch
                    End Try
                    _Connection = Nothing
                End Try

            End If
            ' This is Nothing until a non-empty connection string has been set, and also after a
            ' failed open; otherwise it is the same cached object on every read until the string
            ' changes.
            Return _Connection
        End Get
    End Property

    ''' <summary>
    ''' Connection string über config
    ''' </summary>
    Public Property ConnectionString_GeoItems As String
        Get
            Return _ConnectionString
        End Get
        Set(ByVal value As String)
            ' Setting only stores the value; no connection is opened here. Opening is deferred to
            ' the next read of Connection_GeoItems.
            If (_ConnectionString <> value) Then

                ' This comparison is not trimmed, unlike the one in Connection_GeoItems, so " abc"
                ' replacing "abc" is stored but does not cause a reconnect.
                _ConnectionString = value

            End If
        End Set
    End Property

End Class
