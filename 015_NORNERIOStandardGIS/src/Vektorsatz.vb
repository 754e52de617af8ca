Imports NetTopologySuite.Geometries

''' <summary>
''' The feature set under its German name: Sachdaten is the attribute table, Hinzufuegen adds a
''' geometry with a new attribute row.
''' </summary>
Partial Public Class Vektorsatz
    Inherits DotSpatial.Data.FeatureSet

    Public ReadOnly Property Sachdaten As DataTable
        Get
            Return DataTable
        End Get
    End Property

    Public Function Hinzufuegen(Geometrie As Geometry) As Vektorobjekt
        Dim oObjekt As New Vektorobjekt(Geometrie)
        If FeatureType = DotSpatial.Data.FeatureType.Unspecified Then FeatureType = oObjekt.FeatureType
        Features.Add(oObjekt)
        Return oObjekt
    End Function

    Public ReadOnly Property Geometrieart As Geometrieart
        Get
            Return CType(FeatureType, Geometrieart)
        End Get
    End Property

    Public ReadOnly Property AnzahlZeilen As Integer
        Get
            Return Features.Count
        End Get
    End Property

    Public ReadOnly Property Ausdehnung As DotSpatial.Data.Extent
        Get
            Return Extent
        End Get
    End Property

    Public ReadOnly Property Objekte As List(Of Vektorobjekt)
        Get
            Return Features.OfType(Of Vektorobjekt)().ToList()
        End Get
    End Property

    Public Sub AusdehnungNeuRechnen()
        UpdateExtent()
    End Sub

    Public Function GetColumns() As DataColumn()
        Return DataTable.Columns.Cast(Of DataColumn)().ToArray()
    End Function

    Public Sub SachdatenLaden()
        FillAttributes()
    End Sub

    Public Sub Schliessen()
        Close()
    End Sub

    ''' <summary>
    ''' A shapefile read through DotSpatial becomes a Vektorsatz with the same columns, rows, geometries and projection.
    ''' </summary>
    Public Shared Widening Operator CType(Quelle As DotSpatial.Data.Shapefile) As Vektorsatz
        Return AusFeatureSet(Quelle)
    End Operator

    ''' <summary>
    ''' A feature set read through DotSpatial (a shapefile, a GeoPackage layer) becomes a Vektorsatz in the same way.
    ''' </summary>
    Public Shared Function AusFeatureSet(Quelle As DotSpatial.Data.FeatureSet) As Vektorsatz
        If Quelle Is Nothing Then Return Nothing
        Dim oSatz As New Vektorsatz With {.FeatureType = Quelle.FeatureType, .Projection = Quelle.Projection, .Filename = Quelle.Filename, .Name = Quelle.Name}
        oSatz.DataTable = Quelle.DataTable.Clone()
        For Each f As DotSpatial.Data.IFeature In Quelle.Features
            Dim oObjekt As Vektorobjekt = oSatz.Hinzufuegen(f.Geometry)
            If f.DataRow IsNot Nothing Then oObjekt.DataRow.ItemArray = f.DataRow.ItemArray
        Next
        Return oSatz
    End Function

End Class

''' <summary>
''' One feature of a Vektorsatz; Datenzeile reads and writes its attribute row by column name.
''' </summary>
Partial Public Class Vektorobjekt
    Inherits DotSpatial.Data.Feature

    Public Sub New(Geometrie As Geometry)
        MyBase.New(Geometrie)
    End Sub

    Public Property Datenzeile(Spalte As String) As Object
        Get
            Return DataRow(Spalte)
        End Get
        Set(value As Object)
            DataRow(Spalte) = value
        End Set
    End Property

End Class

''' <summary>
''' Geometry kind of a layer; the values are those of DotSpatial.Data.FeatureType.
''' </summary>
Public Enum Geometrieart
    Keine = 0
    Punkt = 1
    Linie = 2
    Flaeche = 3
    MultiPunkt = 4
End Enum

Partial Public Class clsProjection

    Public Function ProjectFeatureSet(ByRef oFeatures As Vektorsatz, ByVal EPSGSource As Integer, ByVal EPSGTarget As Integer) As Boolean
        Dim oSet As DotSpatial.Data.FeatureSet = oFeatures
        Return ProjectFeatureSet(oSet, EPSGSource, EPSGTarget)
    End Function

End Class
