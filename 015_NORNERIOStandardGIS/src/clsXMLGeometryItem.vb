' Holds one map feature: a geometry with a trimmed name and folder, an integer elevation and a
' text attribute table. Polygon and LineString are computed on each read by passing the stored
' geometry to clsFunctions, with nothing cached, and give Nothing while no geometry is set.
Imports NORNERIO.Standard.GIS.Functions
Imports NORNERIO.Standard.BaseClasses
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports NetTopologySuite.IO
Imports System.Data.SqlClient
Imports DotSpatial.Controls
Imports DotSpatial.Projections
Imports NetTopologySuite.IO.VectorTiles.Mapbox.Tags
Imports BruTile.Wmts.Generated
Imports System.Windows.Forms
Imports System.Data.SqlTypes
Imports DotSpatial.Symbology
Imports NORNERIO.Standard.GIS.Styles
Imports NORNERIO.Standard.Components.SpinfoBoxes
Imports System.Windows.Controls
Imports DotSpatial.Data.Forms
Imports System.Net.NetworkInformation
Imports System.Diagnostics.Eventing

Public Class clsXMLGeometryItem
    ''' <summary>
    ''' Stays Nothing until the Geometry property is assigned, and the Can… checks and both derived
    ''' shapes depend on that.
    ''' </summary>
    Private _Geometry As Geometry = Nothing
    Private _Name As String = ""
    Private _Folder As String = ""
    Private _Elevation As Integer = 0
    ''' <summary>The feature's own attributes (name and value), as the map shows them in its table.</summary>
    Public ReadOnly Property Attribute As New Dictionary(Of String, String)

    Public Property Geometry As Geometry
        Get
            Return _Geometry
        End Get
        Set(value As Geometry)
            _Geometry = value
        End Set
    End Property

    Public Property Folder As String
        Get
            Return _Folder
        End Get
        Set(value As String)
            ' Leading and trailing spaces are stripped, so " Roads " is stored as "Roads";
            ' assigning Nothing throws, because Trim is called on it.
            _Folder = value.Trim
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value.Trim
        End Set
    End Property

    Public Property Elevation As Integer
        Get
            Return _Elevation
        End Get
        Set(value As Integer)
            _Elevation = value
        End Set
    End Property
    Public ReadOnly Property CanReturnLine As Boolean
        Get
            ' TypeOf … Is is False only for Nothing, so this is True for any stored geometry of
            ' any kind.
            If TypeOf _Geometry Is Geometry Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property CanReturnPolygon As Boolean
        Get
            If TypeOf _Geometry Is Geometry Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each read creates a new clsFunctions and converts again, so callers that need the shape
    ''' repeatedly should keep the result.
    ''' </summary>
    Public ReadOnly Property Polygon() As Geometry
        Get
            Dim Func As New clsFunctions
            If CanReturnPolygon = False Then Return Nothing
            Return Func.GeometryToPolygon(_Geometry)

        End Get
    End Property

    ''' <summary>
    ''' Works like Polygon, but through GeometryToLine, and is guarded by CanReturnLine.
    ''' </summary>
    Public ReadOnly Property LineString() As Geometry
        Get
            Dim Func As New clsFunctions
            If CanReturnLine = False Then Return Nothing
            Return Func.GeometryToLine(_Geometry)

        End Get
    End Property

End Class
