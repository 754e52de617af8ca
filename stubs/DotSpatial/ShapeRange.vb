' Stand-in for DotSpatial (Data shape ranges/WKB reading, NTSExtension, Symbology selection), written from this repository's callers.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports NetTopologySuite.Geometries

Namespace DotSpatial.Data

    ''' <summary>The place of one feature's shape in its set (the set keeps one range per feature).</summary>
    Public Class ShapeRange
        Public Property StartIndex As Integer
        Public Property NumPoints As Integer
        Public Property FeatureType As FeatureType
    End Class

    Partial Public Class Feature
        Private _ShapeIndex As ShapeRange

        ''' <summary>The shape range of this feature; made once and kept, so the set's list finds it again.</summary>
        Public ReadOnly Property ShapeIndex As ShapeRange
            Get
                If _ShapeIndex Is Nothing Then _ShapeIndex = New ShapeRange With {.NumPoints = If(Geometry Is Nothing, 0, Geometry.NumPoints), .FeatureType = FeatureType}
                Return _ShapeIndex
            End Get
        End Property
    End Class

    Partial Public Class FeatureSet
        ''' <summary>The shape ranges of the features, in feature order.</summary>
        Public ReadOnly Property ShapeIndices As List(Of ShapeRange)
            Get
                Dim l As New List(Of ShapeRange)
                Dim start As Integer = 0
                For Each f As IFeature In Features
                    Dim r As ShapeRange = CType(f, Feature).ShapeIndex
                    r.StartIndex = start
                    start += r.NumPoints
                    l.Add(r)
                Next
                Return l
            End Get
        End Property
    End Class

    ''' <summary>A geometry read from binary data.</summary>
    Partial Public Class Shape
        Private ReadOnly _Geometry As Geometry
        Public Sub New(geometry As Geometry)
            _Geometry = geometry
        End Sub
        Public Function ToGeometry() As Geometry
            Return _Geometry
        End Function
    End Class

    ''' <summary>Reads well-known-binary geometries (hands on to NetTopologySuite's WKB reader).</summary>
    Public NotInheritable Class WkbFeatureReader
        Private Sub New()
        End Sub
        Public Shared Function ReadShape(data As Stream) As Shape
            Return New Shape(New NetTopologySuite.IO.WKBReader().Read(data))
        End Function
    End Class

End Namespace

Namespace DotSpatial.Symbology

    ''' <summary>The selected features of a layer.</summary>
    Public Interface ISelection
        Function ToFeatureList() As List(Of DotSpatial.Data.IFeature)
        ReadOnly Property Count As Integer
        Sub Clear()
        Function InvertSelection(region As NetTopologySuite.Geometries.Envelope, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean
    End Interface

End Namespace

Namespace DotSpatial.NTSExtension

    Public Module LineStringExt
        ''' <summary>The point of the line nearest to the given coordinate.</summary>
        <Extension()>
        Public Function ClosestPoint(line As LineString, c As Coordinate) As Coordinate
            Dim best As Coordinate = Nothing
            Dim bestD As Double = Double.MaxValue
            For i As Integer = 0 To line.NumPoints - 2
                Dim seg As New LineSegment(line.GetCoordinateN(i), line.GetCoordinateN(i + 1))
                Dim p As Coordinate = seg.ClosestPoint(c)
                Dim d As Double = p.Distance(c)
                If d < bestD Then bestD = d : best = p
            Next
            If best Is Nothing AndAlso line.NumPoints = 1 Then best = line.GetCoordinateN(0).Copy()
            Return best
        End Function
    End Module

End Namespace
