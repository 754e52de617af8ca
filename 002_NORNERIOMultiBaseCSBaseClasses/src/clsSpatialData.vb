' Caches per-coordinate lookups of a federal state and of a region attribute for WGS84 points,
' both keyed by the application's coordinate key. State lookups go to the application's Bundesland
' object. Region lookups select features from the opened shapefile around the point and read
' ShapeField from the first match. Setting Application clears both caches, and changing ShapeFile
' or ShapeField clears the region cache, so set those before calling GetRegion.
Imports NORNERIO.MultiBaseCS.Tables.Enums
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsGISFunctions
Public Class clsSpatialData
    Inherits Object

    Private Const cPROJ4_WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

    Private _App As clsApplication
    ''' <summary>
    ''' Both caches live until cleared; the region cache also stores "" for points with no result,
    ''' so misses are not looked up again.
    ''' </summary>
    Private _Table_Bundeslaender As New Dictionary(Of String, Integer)
    Private _Table_Regionen As New Dictionary(Of String, String)

    Private _oShapeFile As DotSpatial.Data.Shapefile = Nothing
    Private _EPSG As Integer = 0
    Private _HasDecimals As Boolean = False

    Private _ShapeFile As String = ""
    Private _ShapeField As String = ""

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, keeping the current application and both caches.
            If value Is Nothing Then Return
            _App = value
            _Table_Bundeslaender.Clear()
            _Table_Regionen.Clear()
        End Set
    End Property

    Public Property ShapeField As String
        Get
            Return _ShapeField
        End Get
        Set(ByVal value As String)
            ' The comparison ignores case and surrounding spaces, so " Name " after "name" keeps
            ' the old field and cached regions.
            If _ShapeField.Trim.ToLower <> value.Trim.ToLower Then
                _ShapeField = value
                _Table_Regionen?.Clear()
            End If
        End Set
    End Property


    Public Property ShapeFile As String
        Get
            Return _ShapeFile
        End Get
        Set(ByVal value As String)
            ' If the new path does not exist or fails to open, _ShapeFile keeps its old text while
            ' no shapefile is open, so GetRegion yields "".
            If _ShapeFile.Trim.ToLower <> value.Trim.ToLower Then
                _oShapeFile?.Close()
                _oShapeFile = Nothing
                _EPSG = 0
                _Table_Regionen.Clear()
            End If

            If System.IO.File.Exists(value) = True Then
                _oShapeFile = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(value)

                If _oShapeFile Is Nothing = False Then
                    _ShapeFile = value

                    Dim oPrj As New clsCoordinateSystem
                    oPrj.FromESRIPRJFile(value)
                    _EPSG = oPrj.EPSG
                    _HasDecimals = oPrj.HasDecimals
                End If

            End If


        End Set
    End Property


    Sub New(ByVal Application As clsApplication)
        MyBase.New()
        _App = Application
    End Sub
    Public Function GetBundesland(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        ' The first result for a key is reused for every later point mapping to the same key.
        Dim Key As String = _App.NetObjects.GISFunctions.GetKoordinatesKey(xWGS84, yWGS84)
        If _Table_Bundeslaender.ContainsKey(Key) = False Then
            Dim BL As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = _App.NetObjects.Bundesland.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84), cPROJ4_WGS84)
            _Table_Bundeslaender.Add(Key, BL)
        End If
        Return _Table_Bundeslaender.Item(Key)
    End Function

    Public Function GetRegion(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As String
        Dim Key As String = _App.NetObjects.GISFunctions.GetKoordinatesKey(xWGS84, yWGS84)
        If _Table_Regionen.ContainsKey(Key) = False Then
            If _oShapeFile Is Nothing Then
                _Table_Regionen.Add(Key, "") : Return ""
            End If

            ' A failed projection into the shapefile's EPSG caches "" for this key.
            If _EPSG <> 4326 Then

                If _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, _EPSG) = False Then
                    _Table_Regionen.Add(Key, "") : Return ""
                End If
            End If

            Dim ext As DotSpatial.Data.Extent
            ' For x=10.5, y=52.3 with decimals the box spans down to 10.499999 and 52.299999;
            ' otherwise it reaches down by one whole unit.
            If _HasDecimals = True Then
                ext = New DotSpatial.Data.Extent(xWGS84, yWGS84, xWGS84 - 0.000001, yWGS84 - 0.000001)
            Else
                ext = New DotSpatial.Data.Extent(xWGS84, yWGS84, xWGS84 - 1, yWGS84 - 1)
            End If

            Dim LI As List(Of DotSpatial.Data.IFeature) = Me._oShapeFile.Select(ext)
            If LI.Count = 0 Then
                _Table_Regionen.Add(Key, "")
            End If
            ' Only the first selected feature's ShapeField value is cached, even when several
            ' features match.
            For Each LI_Shape As DotSpatial.Data.IFeature In LI
                _Table_Regionen.Add(Key, LI_Shape.DataRow(Me._ShapeField))
                Exit For
            Next

        End If

        Return _Table_Regionen.Item(Key)

    End Function


End Class
