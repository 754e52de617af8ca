' Looks up an attribute value for a point given in WGS84 coordinates, taken from the polygon
' shapefile set in the application options. CanGetShapeInfo checks the options and calls
' CheckShapeFile, which opens the file and reads its EPSG code only when the configured path
' changes, and keeps both between calls. GetShapeInfo relies on that check before it projects the
' point, selects nearby features and returns the field of the first polygon that contains the
' point. Dispose closes and releases the cached shapefile.
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries

Public Class clsApplication_ShapeInfo

    Private _App As clsApplication


    Private _ShapeFilePath As String = ""
    Private _EPSG As Integer = 0
    Private _ShapeFile As Shapefile = Nothing


    ''' <summary>
    ''' Capitalises the configured field name for display; for example, "STRASSE" becomes "Strasse".
    ''' </summary>
    Public ReadOnly Property ShapeInfoFieldCaption As String
        Get
            If _App.Optionen.Actions.ShapeInfoField.Trim = "" Then Return ""
            If _App.Optionen.Actions.ShapeInfoField.Trim.Length = 1 Then Return _App.Optionen.Actions.ShapeInfoField.Substring(0, 1).ToUpper
            Return _App.Optionen.Actions.ShapeInfoField.Substring(0, 1).ToUpper + _App.Optionen.Actions.ShapeInfoField.Substring(1).ToLower
        End Get
    End Property
    Public ReadOnly Property CanGetShapeInfo As Boolean
        Get
            If _App.Optionen.Actions.ShapeInfoFilePath.Trim = "" Then Return False
            If _App.Optionen.Actions.ShapeInfoField.Trim = "" Then Return False
            CheckShapeFile()
            If _ShapeFile Is Nothing Then Return False
            ' An EPSG of 0 means no coordinate system was read from the file, so there is no
            ' target for the projection.
            If _EPSG = Nothing Then Return False
            If _ShapeFile.DataTable.Columns.Contains(_App.Optionen.Actions.ShapeInfoField) = False Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The call is late-bound on Object, and ByRef lets it clear the caller's field. After Dispose,
    ''' _ShapeFile is Nothing while _ShapeFilePath is kept, so lookups return empty until the
    ''' configured path changes.
    ''' </summary>
    Private Sub DisposeDotSpatialObject(ByRef oObject As Object)
        If oObject Is Nothing Then Exit Sub

        oObject.UnlockDispose()
        If oObject.IsDisposeLocked = False Then oObject.Dispose()
        oObject = Nothing
    End Sub

    Public Sub Dispose()
        If _ShapeFile Is Nothing = False Then _ShapeFile.Close()
        DisposeDotSpatialObject(_ShapeFile)
    End Sub

    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub

    Private Sub CheckShapeFile()
        ' The path comparison ignores case and surrounding spaces. _ShapeFilePath is set only
        ' after a successful open, so a missing or unreadable file is tried again on the next
        ' check.
        If _ShapeFilePath.Trim.ToLower <> _App.Optionen.Actions.ShapeInfoFilePath.Trim.ToLower Then
            _ShapeFilePath = ""
            If _ShapeFile IsNot Nothing Then _ShapeFile.Close()
            If _ShapeFile IsNot Nothing Then _ShapeFile.Dispose()
            _ShapeFile = Nothing
            If System.IO.File.Exists(_App.Optionen.Actions.ShapeInfoFilePath) = False Then Exit Sub
            _ShapeFile = Standard.GIS.clsFunctions.OpenShapeFile(_App.Optionen.Actions.ShapeInfoFilePath)
            If _ShapeFile Is Nothing Then Exit Sub
            _ShapeFile.UpdateExtent()
            Dim oCS As New clsCoordinateSystem
            oCS.FromESRIPRJFile(_App.Optionen.Actions.ShapeInfoFilePath)
            _EPSG = oCS.EPSG
            _ShapeFilePath = _App.Optionen.Actions.ShapeInfoFilePath
        End If

    End Sub
    Public Function GetShapeInfo(xWGS84 As Double, yWGS84 As Double, IsShowErrors As Boolean) As String
        If CanGetShapeInfo = False Then Return ""

        If _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, _EPSG) = False Then
            If IsShowErrors = True Then Return "- Projektion nicht möglich -"
            Return ""
        End If

        ' Candidates come from a box that reaches 1 unit either side of the coordinates, and the
        ' exact distance test follows.
        Dim lstR As List(Of IFeature) = _ShapeFile.Select(New Extent(xWGS84 - 1, yWGS84 - 1, xWGS84 + 1, yWGS84 + 1))
        If lstR.Count = 0 Then
            If IsShowErrors = True Then Return "- Kein Element gefunden -"
            Return ""
        End If


        For Each ptR In lstR
            ' Features that are neither Polygon nor MultiPolygon keep 9999 and never match. A
            ' distance of 0 means the point lies inside or on the polygon, and the first such
            ' feature wins.
            Dim minDistance As Double = 9999
            If TypeOf ptR.Geometry Is Polygon Then
                Dim oPolygon As Polygon = ptR.Geometry
                minDistance = oPolygon.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84))
            End If
            If TypeOf ptR.Geometry Is MultiPolygon Then
                Dim oPolygon As MultiPolygon = ptR.Geometry
                minDistance = oPolygon.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84))
            End If
            If minDistance = 0 Then Return Standard.Components.clsGlobalFunctions.NZ(ptR.DataRow(_App.Optionen.Actions.ShapeInfoField), "")
        Next

        Return ""

    End Function

End Class
