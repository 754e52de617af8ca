' Stand-in for DotSpatial.Data, written from this repository's callers; shapefiles are read and written by NetTopologySuite.
Imports System.IO
Imports NetTopologySuite.Geometries
Imports DotSpatial.Projections

Namespace DotSpatial.Data

    Public Enum FeatureType
        Unspecified = 0
        Point = 1
        Line = 2
        Polygon = 3
        MultiPoint = 4
    End Enum

    Public Enum FieldDataType
        [String]
        [Integer]
        [Double]
    End Enum

    Public Enum CoordinateType
        Regular
        M
        Z
    End Enum

    Public Interface IProgressHandler
        Sub Progress(key As String, percent As Integer, message As String)
    End Interface

    Public Interface IDataSet
        Inherits IDisposable
        Property Name As String
        ReadOnly Property Extent As Extent
    End Interface

    Public Interface IReproject
        Property ProjectionString As String
        Property Projection As ProjectionInfo
        Sub Reproject(targetProjection As ProjectionInfo)
    End Interface

    ''' <summary>A rectangle in map units (MinX, MinY, MaxX, MaxY).</summary>
    Public Class Extent
        Public Property MinX As Double
        Public Property MinY As Double
        Public Property MaxX As Double
        Public Property MaxY As Double

        Public Sub New()
            MinX = Double.NaN : MinY = Double.NaN : MaxX = Double.NaN : MaxY = Double.NaN
        End Sub

        Public Sub New(xMin As Double, yMin As Double, xMax As Double, yMax As Double)
            SetValues(xMin, yMin, xMax, yMax)
        End Sub

        Public Sub New(env As Envelope)
            Me.New(env.MinX, env.MinY, env.MaxX, env.MaxY)
        End Sub

        Public Sub SetValues(xMin As Double, yMin As Double, xMax As Double, yMax As Double)
            MinX = xMin : MinY = yMin : MaxX = xMax : MaxY = yMax
        End Sub

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Double.IsNaN(MinX) OrElse Double.IsNaN(MaxX) OrElse Double.IsNaN(MinY) OrElse Double.IsNaN(MaxY)
            End Get
        End Property

        Public ReadOnly Property Width As Double
            Get
                Return MaxX - MinX
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return MaxY - MinY
            End Get
        End Property

        Public ReadOnly Property Center As Coordinate
            Get
                Return New Coordinate((MinX + MaxX) / 2, (MinY + MaxY) / 2)
            End Get
        End Property

        Public Sub ExpandBy(distance As Double)
            ExpandBy(distance, distance)
        End Sub

        Public Sub ExpandBy(dx As Double, dy As Double)
            MinX -= dx : MaxX += dx : MinY -= dy : MaxY += dy
        End Sub

        Public Sub ExpandToInclude(other As Extent)
            If other Is Nothing OrElse other.IsEmpty Then Return
            If IsEmpty Then SetValues(other.MinX, other.MinY, other.MaxX, other.MaxY) : Return
            MinX = Math.Min(MinX, other.MinX) : MinY = Math.Min(MinY, other.MinY)
            MaxX = Math.Max(MaxX, other.MaxX) : MaxY = Math.Max(MaxY, other.MaxY)
        End Sub

        Public Sub ExpandToInclude(x As Double, y As Double)
            ExpandToInclude(New Extent(x, y, x, y))
        End Sub

        Public Function Contains(x As Double, y As Double) As Boolean
            Return x >= MinX AndAlso x <= MaxX AndAlso y >= MinY AndAlso y <= MaxY
        End Function

        Public Function Contains(c As Coordinate) As Boolean
            Return Contains(c.X, c.Y)
        End Function

        Public Function Contains(other As Extent) As Boolean
            Return other.MinX >= MinX AndAlso other.MaxX <= MaxX AndAlso other.MinY >= MinY AndAlso other.MaxY <= MaxY
        End Function

        Public Function Intersects(other As Extent) As Boolean
            If other Is Nothing Then Return False
            Return Not (other.MinX > MaxX OrElse other.MaxX < MinX OrElse other.MinY > MaxY OrElse other.MaxY < MinY)
        End Function

        Public Function Intersects(c As Coordinate) As Boolean
            Return Contains(c)
        End Function

        Public Function Intersects(env As Envelope) As Boolean
            Return Intersects(New Extent(env))
        End Function

        Public Function ToEnvelope() As Envelope
            Return New Envelope(MinX, MaxX, MinY, MaxY)
        End Function

        Public Function Clone() As Extent
            Return New Extent(MinX, MinY, MaxX, MaxY)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, Extent)
            If o Is Nothing Then Return False
            Return o.MinX = MinX AndAlso o.MinY = MinY AndAlso o.MaxX = MaxX AndAlso o.MaxY = MaxY
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return MinX.GetHashCode() Xor MaxY.GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "X[{0} -- {1}], Y[{2} -- {3}]", MinX, MaxX, MinY, MaxY)
        End Function
    End Class

    ''' <summary>A DataColumn with the dBase size the callers give.</summary>
    Public Class Field
        Inherits DataColumn

        Public Property Length As Integer
        Public Property DecimalCount As Byte

        Public Sub New(columnName As String, type As FieldDataType)
            MyBase.New(columnName, If(type = FieldDataType.String, GetType(String), If(type = FieldDataType.Integer, GetType(Integer), GetType(Double))))
        End Sub

        Public Sub New(columnName As String, typeCode As Char, length As Byte, decimalCount As Byte)
            MyBase.New(columnName, If(typeCode = "N"c AndAlso decimalCount = 0, GetType(Integer), If(typeCode = "N"c OrElse typeCode = "F"c, GetType(Double), GetType(String))))
            Me.Length = length
            Me.DecimalCount = decimalCount
        End Sub

        Public Sub New(column As DataColumn)
            MyBase.New(column.ColumnName, column.DataType)
        End Sub
    End Class

    Public Interface IFeature
        Property Geometry As Geometry
        Property DataRow As DataRow
        ReadOnly Property FeatureType As FeatureType
        Property ParentFeatureSet As IFeatureSet
        Property Fid As Integer
        Sub UpdateEnvelope()
        Function Copy() As Feature
    End Interface

    Partial Public Class Feature
        Implements IFeature

        Public Property Geometry As Geometry Implements IFeature.Geometry
        Public Property DataRow As DataRow Implements IFeature.DataRow
        Public Property ParentFeatureSet As IFeatureSet Implements IFeature.ParentFeatureSet
        Public Property Fid As Integer Implements IFeature.Fid
        Public Property Tag As Object

        Public Sub New()
        End Sub

        Public Sub New(geometry As Geometry)
            Me.Geometry = geometry
        End Sub

        Public Sub New(geometry As Geometry, parent As IFeatureSet)
            Me.Geometry = geometry
            ParentFeatureSet = parent
        End Sub

        Public ReadOnly Property FeatureType As FeatureType Implements IFeature.FeatureType
            Get
                Return FeatureSet.TypeOf(Geometry)
            End Get
        End Property

        Public ReadOnly Property BasicGeometry As Geometry
            Get
                Return Geometry
            End Get
        End Property

        Public ReadOnly Property Envelope As Envelope
            Get
                Return If(Geometry Is Nothing, Nothing, Geometry.EnvelopeInternal)
            End Get
        End Property

        Public Function Copy() As Feature Implements IFeature.Copy
            Return New Feature(Geometry.Copy()) With {.DataRow = DataRow, .ParentFeatureSet = ParentFeatureSet}
        End Function
    End Class

    ''' <summary>The features of a set; adding one also adds its attribute row to the set's table.</summary>
    Partial Public Class FeatureList
        Inherits System.Collections.ObjectModel.Collection(Of IFeature)

        Private ReadOnly _parent As FeatureSet

        Friend Sub New(parent As FeatureSet)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Empty in this stub, so adding or removing features raises no held-back events. In
        ''' DotSpatial, this holds back the list's change events until ResumeEvents is called.
        ''' </summary>
        Public Sub SuspendEvents()
        End Sub

        ''' <summary>
        ''' Empty in this stub, since SuspendEvents holds nothing back. In DotSpatial, this lets the
        ''' list raise its change events again.
        ''' </summary>
        Public Sub ResumeEvents()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As IFeature)
            MyBase.InsertItem(index, item)
            _parent.Attach(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim f = Me(index)
            If f.DataRow IsNot Nothing AndAlso f.DataRow.Table Is _parent.DataTable Then _parent.DataTable.Rows.Remove(f.DataRow)
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _parent.DataTable.Rows.Clear()
        End Sub
    End Class

    Public Interface IFeatureSet
        Inherits IDataSet, IReproject
        ReadOnly Property Features As FeatureList
        Property DataTable As DataTable
        Property FeatureType As FeatureType
        Property Filename As String
        Function AddFeature(geometry As Geometry) As IFeature
        Sub SaveAs(fileName As String, overwrite As Boolean)
        Sub Save()
        Sub UpdateExtent()
        Sub InvalidateVertices()
        Sub Close()
        Sub FillAttributes()
        Function GetFeature(index As Integer) As IFeature
        Function SelectIndices(region As Extent) As List(Of Integer)
        Sub RemoveShapeAt(index As Integer)
    End Interface

    ''' <summary>Features with attributes and a projection; shapefiles go through NetTopologySuite.</summary>
    Partial Public Class FeatureSet
        Implements IFeatureSet

        Private _features As FeatureList
        Private _extent As Extent
        ' The dBASE file's code page: the one it was read in, else Windows ANSI (one byte a character, as the widths count).
        Private _encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)

        Public Property DataTable As DataTable = New DataTable() Implements IFeatureSet.DataTable
        Public Property FeatureType As FeatureType Implements IFeatureSet.FeatureType
        Public Property Filename As String Implements IFeatureSet.Filename
        Public Property Name As String Implements IDataSet.Name
        Public Property Projection As ProjectionInfo Implements IReproject.Projection
        Public Property CoordinateType As CoordinateType = CoordinateType.Regular
        Public Property IndexMode As Boolean
        Public Property AttributesPopulated As Boolean = True
        Public ReadOnly Property IsDisposed As Boolean
        Public ReadOnly Property IsDisposeLocked As Boolean

        Public Sub New()
            _features = New FeatureList(Me)
        End Sub

        Public Sub New(featureType As FeatureType)
            Me.New()
            Me.FeatureType = featureType
        End Sub

        Public Sub New(ogcType As OgcGeometryType)
            Me.New(FeatureSet.TypeOf(ogcType))
        End Sub

        Public Sub New(features As IEnumerable(Of IFeature))
            Me.New()
            For Each f In features
                If FeatureType = FeatureType.Unspecified Then FeatureType = f.FeatureType
                _features.Add(f)
            Next
        End Sub

        Friend Shared Function [TypeOf](ogcType As OgcGeometryType) As FeatureType
            Select Case ogcType
                Case OgcGeometryType.Point : Return FeatureType.Point
                Case OgcGeometryType.MultiPoint : Return FeatureType.MultiPoint
                Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString : Return FeatureType.Line
                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon : Return FeatureType.Polygon
            End Select
            Return FeatureType.Unspecified
        End Function

        Friend Shared Function [TypeOf](g As Geometry) As FeatureType
            If g Is Nothing Then Return FeatureType.Unspecified
            Return [TypeOf](g.OgcGeometryType)
        End Function

        Friend Sub Attach(f As IFeature)
            f.ParentFeatureSet = Me
            If f.DataRow Is Nothing OrElse f.DataRow.Table IsNot DataTable Then
                Dim row = DataTable.NewRow()
                If f.DataRow IsNot Nothing Then
                    For Each c As DataColumn In f.DataRow.Table.Columns
                        If DataTable.Columns.Contains(c.ColumnName) Then row(c.ColumnName) = f.DataRow(c)
                    Next
                End If
                DataTable.Rows.Add(row)
                f.DataRow = row
            End If
            _extent = Nothing
        End Sub

        Public ReadOnly Property Features As FeatureList Implements IFeatureSet.Features
            Get
                Return _features
            End Get
        End Property

        Public ReadOnly Property NumRows As Integer
            Get
                Return _features.Count
            End Get
        End Property

        Public Property ProjectionString As String Implements IReproject.ProjectionString
            Get
                Return If(Projection Is Nothing, "", Projection.ToProj4String())
            End Get
            Set(value As String)
                Projection = If(String.IsNullOrWhiteSpace(value), Nothing, ProjectionInfo.FromProj4String(value))
            End Set
        End Property

        Public Function AddFeature(geometry As Geometry) As IFeature Implements IFeatureSet.AddFeature
            Dim f As New Feature(geometry)
            If FeatureType = FeatureType.Unspecified Then FeatureType = f.FeatureType
            _features.Add(f)
            Return f
        End Function

        Public Function GetFeature(index As Integer) As IFeature Implements IFeatureSet.GetFeature
            Return _features(index)
        End Function

        Public ReadOnly Property Extent As Extent Implements IDataSet.Extent
            Get
                If _extent Is Nothing Then UpdateExtent()
                Return _extent
            End Get
        End Property

        Public Sub UpdateExtent() Implements IFeatureSet.UpdateExtent
            Dim e As New Extent()
            For Each f In _features
                If f.Geometry IsNot Nothing AndAlso Not f.Geometry.IsEmpty Then e.ExpandToInclude(New Extent(f.Geometry.EnvelopeInternal))
            Next
            _extent = e
        End Sub

        Public Sub InvalidateVertices() Implements IFeatureSet.InvalidateVertices
            _extent = Nothing
        End Sub

        Public Sub InvalidateEnvelope()
            _extent = Nothing
        End Sub

        Public Sub InitializeVertices()
            UpdateExtent()
        End Sub

        ''' <summary>The features whose envelope meets the region.</summary>
        Public Function [Select](region As Extent) As List(Of IFeature)
            Return _features.Where(Function(f) f.Geometry IsNot Nothing AndAlso region.Intersects(f.Geometry.EnvelopeInternal)).ToList()
        End Function

        Public Function SelectIndexByAttribute(filterExpression As String) As List(Of Integer)
            Dim rows = DataTable.Select(filterExpression)
            Dim result As New List(Of Integer)
            For Each r In rows
                result.Add(DataTable.Rows.IndexOf(r))
            Next
            Return result
        End Function

        Public Sub Reproject(targetProjection As ProjectionInfo) Implements IReproject.Reproject
            If Projection Is Nothing Then Throw New InvalidOperationException("The feature set has no projection.")
            Dim t = New ProjNet.CoordinateSystems.Transformations.CoordinateTransformationFactory().CreateFromCoordinateSystems(Projection.ToProjNet(), targetProjection.ToProjNet())
            For Each f In _features
                If f.Geometry Is Nothing Then Continue For
                Dim g = f.Geometry.Copy()
                g.Apply(New TransformFilter(t.MathTransform))
                g.GeometryChanged()
                f.Geometry = g
            Next
            Projection = targetProjection
            _extent = Nothing
        End Sub

        Private Class TransformFilter
            Implements ICoordinateSequenceFilter
            Private ReadOnly _t As ProjNet.CoordinateSystems.Transformations.MathTransform
            Public Sub New(t As ProjNet.CoordinateSystems.Transformations.MathTransform)
                _t = t
            End Sub
            Public Sub Filter(seq As CoordinateSequence, i As Integer) Implements ICoordinateSequenceFilter.Filter
                Dim p = _t.Transform(New Double() {seq.GetX(i), seq.GetY(i)})
                seq.SetX(i, p(0))
                seq.SetY(i, p(1))
            End Sub
            Public ReadOnly Property Done As Boolean Implements ICoordinateSequenceFilter.Done
                Get
                    Return False
                End Get
            End Property
            Public ReadOnly Property GeometryChanged As Boolean Implements ICoordinateSequenceFilter.GeometryChanged
                Get
                    Return True
                End Get
            End Property
        End Class

        ''' <summary>The shapefile shape type of each feature type (by its number).</summary>
        Private Shared ReadOnly ShapeTypes As NetTopologySuite.IO.Esri.ShapeType() = {NetTopologySuite.IO.Esri.ShapeType.NullShape, NetTopologySuite.IO.Esri.ShapeType.Point, NetTopologySuite.IO.Esri.ShapeType.PolyLine, NetTopologySuite.IO.Esri.ShapeType.Polygon, NetTopologySuite.IO.Esri.ShapeType.MultiPoint}

        ''' <summary>Writes .shp/.shx/.dbf (and .prj when a projection is set) through NetTopologySuite.</summary>
        Public Sub SaveAs(fileName As String, overwrite As Boolean) Implements IFeatureSet.SaveAs
            If File.Exists(fileName) AndAlso Not overwrite Then Throw New IOException("File exists: " & fileName)
            Dim list As New List(Of NetTopologySuite.Features.IFeature)
            ' A dBASE field name holds at most 10 characters: longer names are cut, and a cut name
            ' that is taken already ends in _1, _2, ... (as shapefile writers do).
            Dim fieldNames As New Dictionary(Of DataColumn, String)
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each c As DataColumn In DataTable.Columns
                Dim n = If(c.ColumnName.Length > 10, c.ColumnName.Substring(0, 10), c.ColumnName)
                Dim k = 1
                While Not used.Add(n)
                    Dim suffix = "_" & k
                    n = c.ColumnName.Substring(0, Math.Min(c.ColumnName.Length, 10 - suffix.Length)) & suffix
                    k += 1
                End While
                fieldNames(c) = n
            Next
            For Each f In _features
                Dim attrs As New NetTopologySuite.Features.AttributesTable()
                For Each c As DataColumn In DataTable.Columns
                    Dim v = If(f.DataRow Is Nothing, Nothing, f.DataRow(c))
                    If v Is DBNull.Value Then v = If(c.DataType Is GetType(String), CObj(""), Activator.CreateInstance(c.DataType))
                    attrs.Add(fieldNames(c), v)
                Next
                list.Add(New NetTopologySuite.Features.Feature(f.Geometry, attrs))
            Next
            Dim prj = If(Projection Is Nothing, Nothing, Projection.ToEsriString())
            ' The dBASE fields: a text column as wide as its MaxLength (a new field's Feldgröße), a column read from a shapefile
            ' as its header gave it (width, decimals), any other with NetTopologySuite's default for its type.
            Dim fields = DataTable.Columns.Cast(Of DataColumn)().Select(Function(c) If(c.DataType Is GetType(String) AndAlso c.MaxLength > 0, New NetTopologySuite.IO.Esri.Dbf.Fields.DbfCharacterField(fieldNames(c), Math.Min(c.MaxLength, 254)), If(TryCast(c.ExtendedProperties("DbfField"), NetTopologySuite.IO.Esri.Dbf.Fields.DbfField), NetTopologySuite.IO.Esri.Dbf.Fields.DbfField.Create(fieldNames(c), c.DataType)))).ToArray()
            ' The shape type of the first shape (as NetTopologySuite's WriteAllFeatures takes it), else of the feature type.
            Dim g = list.Select(Function(x) x.Geometry).FirstOrDefault(Function(x) x IsNot Nothing AndAlso Not x.IsEmpty)
            Using w = NetTopologySuite.IO.Esri.Shapefile.OpenWrite(fileName, New NetTopologySuite.IO.Esri.Shapefiles.Writers.ShapefileWriterOptions(If(g Is Nothing, ShapeTypes(FeatureType), NetTopologySuite.IO.Esri.Shapefile.GetShapeType(g)), fields) With {.Projection = prj, .Encoding = _encoding})
                w.Write(list)
            End Using
            If list.Count = 0 Then
                ' A set without features: the headers of its shape type and the dBASE fields, no records.
                ' NetTopologySuite leaves the file length (byte 24, big-endian, in 16-bit words) 0 without records; an empty file's is the header's 50.
                For Each ext In {".shp", ".shx"}
                    Using s = File.OpenWrite(Path.ChangeExtension(fileName, ext))
                        s.Position = 24
                        s.Write(New Byte() {0, 0, 0, 50}, 0, 4)
                    End Using
                Next
            End If
            Me.Filename = fileName
            If String.IsNullOrEmpty(Name) Then Name = Path.GetFileNameWithoutExtension(fileName)
        End Sub

        Public Sub Save() Implements IFeatureSet.Save
            If String.IsNullOrEmpty(Filename) Then Throw New InvalidOperationException("No file name set.")
            SaveAs(Filename, True)
        End Sub

        ''' <summary>Reads a shapefile through NetTopologySuite into features and a DataTable.</summary>
        Public Shared Function Open(fileName As String) As IFeatureSet
            Dim fs As New Shapefile()
            fs.Load(fileName)
            Return fs
        End Function

        Friend Sub Load(fileName As String)
            ' Without a .cpg the attributes are read in the code page that the dBASE header's language driver (byte 29) names;
            ' NetTopologySuite reads Windows ANSI (0x03, 0x57) as UTF-8.
            Dim options As New NetTopologySuite.IO.Esri.Shapefiles.Readers.ShapefileReaderOptions()
            Dim dbfFile = Path.ChangeExtension(fileName, ".dbf")
            If Not File.Exists(Path.ChangeExtension(fileName, ".cpg")) AndAlso File.Exists(dbfFile) Then
                Using s = File.OpenRead(dbfFile)
                    s.Position = 29
                    If {&H3, &H57}.Contains(s.ReadByte()) Then options.Encoding = System.Text.Encoding.GetEncoding(1252)
                End Using
            End If
            Dim read = NetTopologySuite.IO.Esri.Shapefile.ReadAllFeatures(fileName, options)
            DataTable = New DataTable()
            _features = New FeatureList(Me)
            ' The columns are the dBASE header's fields (a file without records has them too), typed as their values are read;
            ' each keeps its field (width, decimals) for SaveAs.
            Using reader = NetTopologySuite.IO.Esri.Shapefile.OpenRead(fileName, options)
                _encoding = reader.Encoding
                For Each fld In reader.Fields
                    DataTable.Columns.Add(fld.Name, If(TypeOf fld Is NetTopologySuite.IO.Esri.Dbf.Fields.DbfNumericField, fld.GetType().BaseType.GetGenericArguments()(0), If(fld.FieldType = NetTopologySuite.IO.Esri.Dbf.DbfType.Date, GetType(Date), If(fld.FieldType = NetTopologySuite.IO.Esri.Dbf.DbfType.Logical, GetType(Boolean), GetType(String))))).ExtendedProperties("DbfField") = fld
                Next
            End Using
            For Each rf In read
                ' A one-part polygon shape is a Polygon (NetTopologySuite reads every polygon shape as MultiPolygon).
                Dim f As New Feature(If(TypeOf rf.Geometry Is MultiPolygon AndAlso rf.Geometry.NumGeometries = 1, rf.Geometry.GetGeometryN(0), rf.Geometry))
                If FeatureType = FeatureType.Unspecified Then FeatureType = f.FeatureType
                _features.Add(f)
                If rf.Attributes IsNot Nothing Then
                    For Each n In rf.Attributes.GetNames()
                        f.DataRow(n) = If(rf.Attributes(n), DBNull.Value)
                    Next
                End If
            Next
            ' A shapefile without records has the header's shape type (its Z and M kinds end in the same digit).
            If _features.Count = 0 Then FeatureType = CType(Array.IndexOf(ShapeTypes, CType(NetTopologySuite.IO.Esri.Shapefile.GetShapeType(fileName) Mod 10, NetTopologySuite.IO.Esri.ShapeType)), FeatureType)
            Dim prjFile = Path.ChangeExtension(fileName, ".prj")
            If File.Exists(prjFile) Then Projection = ProjectionInfo.FromEsriString(File.ReadAllText(prjFile))
            Me.Filename = fileName
            Name = Path.GetFileNameWithoutExtension(fileName)
            _extent = Nothing
        End Sub

        Public Sub Close() Implements IFeatureSet.Close
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _IsDisposed = True
        End Sub

        ''' <summary>
        ''' Empty in this stub, and IsDisposeLocked stays False because nothing ever sets it. In
        ''' DotSpatial, LockDispose and UnlockDispose count the locks, and IsDisposeLocked is True
        ''' while any lock is held.
        ''' </summary>
        Public Sub UnlockDispose()
        End Sub
    End Class

    ''' <summary>A feature set read from or written to a shapefile.</summary>
    Public Class Shapefile
        Inherits FeatureSet

        Public Shared Function OpenFile(fileName As String) As Shapefile
            Dim s As New Shapefile()
            s.Load(fileName)
            Return s
        End Function

        ''' <summary>
        ''' The progress handler is ignored in this stub, and the file is read exactly as by the
        ''' one-argument OpenFile. DotSpatial reports the reading progress to the handler.
        ''' </summary>
        Public Shared Function OpenFile(fileName As String, progressHandler As IProgressHandler) As Shapefile
            Return OpenFile(fileName)
        End Function

        Public Function GetColumns() As DataColumn()
            Return DataTable.Columns.Cast(Of DataColumn)().ToArray()
        End Function
    End Class
End Namespace

Namespace DotSpatial.Topology
    ''' <summary>DotSpatial's old topology names now live in NetTopologySuite.Geometries.</summary>
    Friend Module TopologyPlaceholder
    End Module
End Namespace
