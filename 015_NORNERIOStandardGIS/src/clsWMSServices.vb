' Keeps a list of WMS services and picks one to draw a map extent. AddWMSServices loads services
' of one layer type from the tblConfigWMS table and then from .mwsx files, and every service
' passes through Add, which drops repeated keys and gives out the shared Proxy. The selection
' methods turn the extent into WGS84 once and return the first service in list order that is not
' blocked, fits the filters and covers the area. SetArea tries the state's service, then the
' nationwide one, then any service in the group. Keys passed to SperreDienst are skipped until
' ClearWMSServices empties the set.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Die WMS-Dienste eines Programms, geladen aus tblConfigWMS und aus .mwsx-Dateien. Wählt für einen
''' Ausschnitt den Dienst der eingestellten Gruppe (Group) und des Bundeslandes.
''' </summary>
Partial Public Class clsWMSServices
    Implements IEnumerable(Of clsWMSService)

    Private ReadOnly _Services As New List(Of clsWMSService)
    ''' <summary>
    ''' Keys of blocked services. InGruppe and GetDefaultService skip them, and the HashSet compares
    ''' keys with case.
    ''' </summary>
    Private ReadOnly _Gesperrt As New HashSet(Of String)

    ''' <summary>
    ''' A blank Group lets every group match in InGruppe. Otherwise the names are trimmed and
    ''' compared without regard to case.
    ''' </summary>
    Public Property Group As String = ""
    ''' <summary>
    ''' Add gives this proxy only to services added after it is set that have no proxy of their own.
    ''' </summary>
    Public Property Proxy As clsProxyProperties = Nothing

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads only database rows of layer type WMS. The empty folder means no .mwsx files are read.
    ''' </summary>
    Public Sub New(Connection As Object, AppTitle As String)
        AddWMSServices(Connection, "", clsWMSService.eLayerType.WMS)
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _Services.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As clsWMSService
        Get
            Return _Services(Index)
        End Get
    End Property

    ''' <summary>Die Gruppennamen der Dienste, ohne Wiederholung.</summary>
    Public ReadOnly Property Groups As List(Of String)
        Get
            Dim l As New List(Of String)
            For Each s In _Services
                ' The name is trimmed and blanks are skipped, and the first spelling is kept, so
                ' "Nord" and "nord" give one entry.
                Dim g As String = If(s.Group, "").Trim
                If g <> "" AndAlso Not l.Contains(g, StringComparer.OrdinalIgnoreCase) Then l.Add(g)
            Next
            Return l
        End Get
    End Property

    Public Sub Add(Service As clsWMSService)
        If Service Is Nothing Then Exit Sub
        ' A repeated key is dropped without notice, so the service added first with that key
        ' stays.
        If GetWMSServiceByKey(Service.Key) IsNot Nothing Then Exit Sub
        If Service.Proxy Is Nothing Then Service.Proxy = Proxy
        _Services.Add(Service)
    End Sub

    Public Sub SetSize(Width As Integer, Height As Integer)
        For Each s In _Services
            s.SetSize(Width, Height)
        Next
    End Sub

    Public Function GetWMSServiceByKey(Key As String) As clsWMSService
        ' A Nothing key is looked up as an empty string.
        Return _Services.Find(Function(s) s.Key = If(Key, ""))
    End Function

    ''' <summary>Titel und Schlüssel der Dienste eines Landes, nach Titel sortiert.</summary>
    Public Function GetWMSServiceKeysSortedByName(Land As eBundeslaender) As List(Of KeyValuePair(Of String, String))
        Return (From s In _Services Where s.Bundesland = Land Order By s.Titel
                Select New KeyValuePair(Of String, String)(s.Titel, s.Key)).ToList
    End Function

    ''' <summary>Die Länder, für die Dienste da sind, ohne Wiederholung und nach ihrem Wert sortiert.</summary>
    Public Function GetWMSBundeslandSorted() As List(Of eBundeslaender)
        ' Distinct runs before Order By, so each state appears once, ordered by its numeric enum
        ' value.
        Return (From s In _Services Select s.Bundesland Distinct Order By Bundesland).ToList
    End Function

    Public Sub ClearWMSServices()
        _Services.Clear()
        _Gesperrt.Clear()
    End Sub

    Public Function GetWMSServiceKeysSortedByIDSort() As List(Of String)
        ' Keys come back in insertion order, and no sorting is done here.
        Return (From s In _Services Select s.Key).ToList
    End Function

    ''' <summary>Ein Dienst, der kein brauchbares Bild liefert, wird für diese Sitzung übergangen.</summary>
    Public Sub SperreDienst(Service As clsWMSService)
        If Service IsNot Nothing Then _Gesperrt.Add(Service.Key)
    End Sub

    Private Function InGruppe(s As clsWMSService) As Boolean
        ' The block is checked before the group, so a blocked service is left out even when Group
        ' is blank.
        If _Gesperrt.Contains(s.Key) Then Return False
        If If(Group, "").Trim = "" Then Return True
        Return String.Equals(If(s.Group, "").Trim, Group.Trim, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function NachWGS84(Bereich As Ausdehnung, SRS As String) As Ausdehnung
        Dim oCS As New clsCoordinateSystems
        ' A blank SRS is taken as already WGS84 and the extent is returned unchanged.
        If SRS Is Nothing OrElse SRS.Trim = "" Then Return Bereich
        Dim nQuelle As Integer = oCS.GetEPSGFromProj4String(SRS)
        If nQuelle = 4326 Then Return Bereich
        Dim x1 As Double = Bereich.MinX, y1 As Double = Bereich.MinY, x2 As Double = Bereich.MaxX, y2 As Double = Bereich.MaxY
        Dim oProj As New clsProjection
        ' An EPSG code of 0 means the string was not matched to a code, so the Proj4 string itself
        ' is used as the source. Only the min and max corners are projected.
        If nQuelle <> 0 Then
            oProj.ProjectPoint(x1, y1, nQuelle, 4326)
            oProj.ProjectPoint(x2, y2, nQuelle, 4326)
        Else
            oProj.ProjectPoint(x1, y1, SRS, clsCoordinateSystems.Proj4_WGS84)
            oProj.ProjectPoint(x2, y2, SRS, clsCoordinateSystems.Proj4_WGS84)
        End If
        Return New Ausdehnung(x1, y1, x2, y2)
    End Function

    ''' <summary>
    ''' The zero check pairs with AusZeile. When the bounding box cannot be converted there, the
    ''' WGS84 fields stay unset, and if they are zero the service counts as covering everywhere.
    ''' </summary>
    Private Shared Function Deckt(s As clsWMSService, BereichWGS As Ausdehnung) As Boolean
        ' Ein Dienst ohne Gebietsangabe gilt überall.
        If s.xMinWGS84 = 0 AndAlso s.yMinWGS84 = 0 AndAlso s.xMaxWGS84 = 0 AndAlso s.yMaxWGS84 = 0 Then Return True
        Return s.ServiceExtentWGS84.Schneidet(BereichWGS)
    End Function

    ''' <summary>Der erste Dienst der Gruppe für dieses Land, der den Bereich (in SRS) schneidet.</summary>
    Public Function WaehleDienstFuerLand(Bereich As Ausdehnung, SRS As String, Bundeslandkunde As clsBundesland, Land As eBundeslaender) As clsWMSService
        Dim w As Ausdehnung = NachWGS84(Bereich, SRS)
        ' Find stops at the first match, so the order services were loaded in decides which of
        ' several matching services wins.
        Return _Services.Find(Function(s) InGruppe(s) AndAlso s.Bundesland = Land AndAlso Deckt(s, w))
    End Function

    ''' <summary>Der Dienst des Landes, sonst der bundesweite Dienst der Gruppe.</summary>
    Public Function WaehleDienst(Bereich As Ausdehnung, SRS As String, Bundeslandkunde As clsBundesland, Land As eBundeslaender) As clsWMSService
        Dim s As clsWMSService = WaehleDienstFuerLand(Bereich, SRS, Bundeslandkunde, Land)
        ' The fallback runs only for a state other than Deutschland, so the same search is not
        ' repeated.
        If s Is Nothing AndAlso Land <> eBundeslaender.Deutschland Then s = WaehleDienstFuerLand(Bereich, SRS, Bundeslandkunde, eBundeslaender.Deutschland)
        Return s
    End Function

    ''' <summary>Rückfall: ein bundesweiter Dienst irgendeiner Gruppe, der den Bereich schneidet.</summary>
    Public Function GetDefaultService(Bereich As Ausdehnung, SRS As String, Land As eBundeslaender) As clsWMSService
        Dim w As Ausdehnung = NachWGS84(Bereich, SRS)
        ' Unlike the other selectors, this one ignores Group and still skips blocked services.
        Return _Services.Find(Function(s) Not _Gesperrt.Contains(s.Key) AndAlso s.Bundesland = eBundeslaender.Deutschland AndAlso Deckt(s, w))
    End Function

    Public Function GetAnyServiceForArea(Bereich As Ausdehnung, SRS As String) As clsWMSService
        Dim w As Ausdehnung = NachWGS84(Bereich, SRS)
        Return _Services.Find(Function(s) InGruppe(s) AndAlso Deckt(s, w))
    End Function

    ''' <summary>
    ''' Wählt für den Ausschnitt (in Proj4) den Dienst des Landes in der Mitte und holt sein Bild.
    ''' </summary>
    Public Function SetArea(Area As DotSpatial.Data.Extent, Proj4 As String, Bundesland As clsBundesland) As clsWMSService
        Dim Bereich As New Ausdehnung(Area.MinX, Area.MinY, Area.MaxX, Area.MaxY)
        Dim Land As eBundeslaender = eBundeslaender.Deutschland
        If Bundesland IsNot Nothing Then
            ' The state is taken at the centre of the extent, in Proj4 coordinates. For example, X
            ' 0..10 and Y 0..20 give the point 5,10. Without a Bundesland object the search stays
            ' nationwide.
            Land = Bundesland.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate((Area.MinX + Area.MaxX) / 2, (Area.MinY + Area.MaxY) / 2), Proj4)
        End If
        Dim s As clsWMSService = WaehleDienst(Bereich, Proj4, Bundesland, Land)
        ' Last try: any unblocked service of the group that covers the area, from any state.
        If s Is Nothing Then s = GetAnyServiceForArea(Bereich, Proj4)
        If s Is Nothing Then Return Nothing
        ' A service whose SetArea fails is not blocked here, so a caller has to call SperreDienst
        ' to skip it next time.
        If Not s.SetArea(Area, Proj4, True) Then Return Nothing
        Return s
    End Function

    ''' <summary>
    ''' Lädt die Dienste einer Ebenenart aus tblConfigWMS und aus den .mwsx-Dateien des Ordners.
    ''' </summary>
    Public Function AddWMSServices(Connection As Object, XMLFilesFolder As String, LayerType As clsWMSService.eLayerType) As Integer
        ' The return value counts only the services that Add kept, after duplicates were dropped.
        Dim nVorher As Integer = _Services.Count
        If Connection IsNot Nothing Then
            ' A database error ends the table import without notice. Services added before the
            ' error stay in the list.
            Try
                Dim oAccess As New clsAccess
                If oAccess.ExistTable(Connection, "tblConfigWMS", Nothing, False) Then
                    Dim oDataset As DataSet = oAccess.GetDataSet(Connection, "SELECT * FROM tblConfigWMS WHERE NOT Flag_Deleted=1", 0, False, Nothing, True, 0)
                    If oDataset IsNot Nothing AndAlso oDataset.Tables.Count > 0 Then
                        For Each r As DataRow In oDataset.Tables(0).Rows
                            ' A null layer type is read as 0.
                            If CInt(NZ(r("ID_LayerType"), 0)) <> CInt(LayerType) Then Continue For
                            Add(AusZeile(r))
                        Next
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
        ' Files are read after the table, so a database service keeps its key over a file with the
        ' same key.
        If XMLFilesFolder IsNot Nothing AndAlso XMLFilesFolder.Trim <> "" AndAlso IO.Directory.Exists(XMLFilesFolder) Then
            ' Subfolders are searched too, and a file that throws while loading is skipped.
            For Each f In IO.Directory.GetFiles(XMLFilesFolder, "*.mwsx", IO.SearchOption.AllDirectories)
                Try
                    Dim s As New clsWMSService(f)
                    If s.LayerType = LayerType Then Add(s)
                Catch ex As Exception
                End Try
            Next
        End If
        Return _Services.Count - nVorher
    End Function

    Private Shared Function AusZeile(r As DataRow) As clsWMSService
        ' A missing column gives "" or 0, so tables without some columns still load.
        Dim T = Function(n As String) As String
                    If Not r.Table.Columns.Contains(n) Then Return ""
                    Return NZ(r(n), "").ToString
                End Function
        Dim D = Function(n As String) As Double
                    If Not r.Table.Columns.Contains(n) Then Return 0
                    Return BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(r(n), 0))
                End Function
        Dim s As New clsWMSService With {
            .GUID_WMS = T("GUID_WMS"), .Titel = T("Titel"), .BasisURL = T("BasisURL"), .Layer = T("Layer"),
            .Styles = T("Styles"), .Format = T("Format"), .SRS = T("SRS"), .Group = T("Gruppe"),
            .Copyright = T("Copyright"), .InfoText = T("InfoText"), .Username = T("Username"), .Password = T("Password"),
            .MergeLayers = T("MergeLayers"), .ScaleHint_Min = D("ScaleHint_Min"), .ScaleHint_Max = D("ScaleHint_Max"),
            .LayerType = CType(CInt(D("ID_LayerType")), clsWMSService.eLayerType),
            .AuthType = CType(CInt(D("AuthType")), clsWMSService.eAuthType),
            .MergeLayersTransparent = CInt(D("MergeLayersTransparent")), .Transparent = CInt(D("Transparent")),
            .UseTransparent = D("UseTransparent") <> 0}
        ' A Bundesland of 0 leaves the service's own default value.
        If D("Bundesland") <> 0 Then s.Bundesland = CType(CInt(D("Bundesland")), eBundeslaender)
        Dim x1 As Double = D("xMinBBox"), y1 As Double = D("yMinBBox"), x2 As Double = D("xMaxBBox"), y2 As Double = D("yMaxBBox")
        Dim sGrund As String = ""
        ' The box is converted from the new service's EPSG. On failure the WGS84 fields are not
        ' set.
        If clsWMSService.RechneAusdehnungNachWGS84(x1, y1, x2, y2, s.EPSG, sGrund) Then
            s.xMinWGS84 = x1 : s.yMinWGS84 = y1 : s.xMaxWGS84 = x2 : s.yMaxWGS84 = y2
        End If
        Return s
    End Function

    ''' <summary>
    ''' Both enumerators walk the live list, so adding or clearing during a For Each throws.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator(Of clsWMSService) Implements IEnumerable(Of clsWMSService).GetEnumerator
        Return _Services.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _Services.GetEnumerator
    End Function

End Class
