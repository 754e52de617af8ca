' Moves vector feature sets between DotSpatial and a GeoPackage file, which is a SQLite database.
' Setting FileName, or using the constructor, creates the file if it is missing and adds any
' missing gpkg_* metadata tables. It then keeps one SQLiteConnection in _Cnn, which each data
' method opens and closes again through the clsAccess helper. AddFeatureSet writes a feature table
' in one transaction and registers it in gpkg_spatial_ref_sys, gpkg_contents and
' gpkg_geometry_columns. The read methods find feature tables only through those registry rows.
' CancelRequested lets a caller stop the insert loop, and the whole write is then rolled back.
#Region "Imports"

Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SQLite
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Windows.Forms

#End Region 'Imports


Public Class clsGeoPackage

#Region "Private Member"

  ''' <summary>
  ''' Helper through which all SQL runs; the Access property creates it on first use.
  ''' </summary>
  Private _Acc As clsAccess = Nothing
  ''' <summary>
  ''' Stays Nothing until ConnectDataBase succeeds. While it is Nothing, every data method returns
  ''' an empty, zero or Nothing result.
  ''' </summary>
  Private _Cnn As SQLiteConnection = Nothing
  ''' <summary>
  ''' Set only after a connection has been made, so it names the file that _Cnn is bound to.
  ''' </summary>
  Private _FileName As String = ""

#End Region 'Private Member

#Region "Public Properties"

  ''' <summary>
  ''' Reset to False at the start of AddFeatureSet and checked after each feature insert. Because
  ''' the loop pumps messages through Application.DoEvents, a progress form's cancel handler can set
  ''' it while a write is running.
  ''' </summary>
  Public Property CancelRequested As Boolean = False


  ''' <summary>
  ''' Name der Geopackagedatei
  ''' </summary>
  Public Property FileName As String
    Get
      Return _FileName
    End Get
    Set(value As String)
      ' The comparison ignores case and surrounding blanks, so "C:\a.gpkg" and "c:\A.GPKG " count
      ' as the same file and no reconnect happens.
      If value.Trim.ToLower = _FileName.Trim.ToLower Then
        Exit Property
      Else
        ' Every early return in ConnectDataBase comes before the old connection is released, so on
        ' failure the previous file and connection stay in use.
        ConnectDataBase(value)
      End If
    End Set
  End Property


#End Region 'Public Properties

#Region "Private Properties"

  Private ReadOnly Property Access As clsAccess
    Get
      If _Acc Is Nothing Then _Acc = New clsAccess
      Return _Acc
    End Get
  End Property

#End Region 'Private Properties

#Region "Private Methods"

  ''' <summary>
  ''' Creates each of the six GeoPackage core tables only when it is missing, so reopening an
  ''' existing file leaves its tables and rows untouched. Tables that others reference by foreign
  ''' key are created first. An exception from Execute propagates; otherwise the result is True.
  ''' </summary>
  Private Function CheckTableStructure(oCnn As SQLiteConnection) As Boolean

    Dim SQL As String = ""

    Access.OpenConnection(oCnn)

    If Access.ExistTable(oCnn, "gpkg_spatial_ref_sys") = False Then
      SQL = "CREATE TABLE gpkg_spatial_ref_sys (srs_name TEXT NOT NULL, srs_id INTEGER NOT NULL PRIMARY KEY, organization TEXT NOT NULL, organization_coordsys_id INTEGER NOT NULL, definition TEXT NOT NULL, description TEXT)"
      Access.Execute(oCnn, SQL)
    End If

    If Access.ExistTable(oCnn, "gpkg_contents") = False Then
      SQL = "CREATE TABLE gpkg_contents (table_name TEXT NOT NULL PRIMARY KEY, data_type TEXT NOT NULL, identifier TEXT UNIQUE, description TEXT DEFAULT '', last_change DATETIME NOT NULL DEFAULT (strftime('%Y-%m-%dT%H:%M:%fZ','now')), min_x DOUBLE, min_y DOUBLE, max_x DOUBLE, max_y DOUBLE, srs_id INTEGER, CONSTRAINT fk_gc_r_srs_id FOREIGN KEY (srs_id) REFERENCES gpkg_spatial_ref_sys(srs_id))"
      Access.Execute(oCnn, SQL)
    End If

    If Access.ExistTable(oCnn, "gpkg_extensions") = False Then
      SQL = "CREATE TABLE gpkg_extensions (table_name TEXT, column_name TEXT, extension_name TEXT NOT NULL, definition TEXT NOT NULL, scope TEXT NOT NULL, CONSTRAINT ge_tce UNIQUE (table_name, column_name, extension_name))"
      Access.Execute(oCnn, SQL)
    End If

    If Access.ExistTable(oCnn, "gpkg_geometry_columns") = False Then
      SQL = "CREATE TABLE gpkg_geometry_columns (table_name TEXT NOT NULL, column_name TEXT NOT NULL, geometry_type_name TEXT NOT NULL, srs_id INTEGER NOT NULL, z TINYINT NOT NULL, m TINYINT NOT NULL, " &
        "CONSTRAINT pk_geom_cols PRIMARY KEY (table_name, column_name), " &
        "CONSTRAINT fk_gc_tn FOREIGN KEY (table_name) REFERENCES gpkg_contents(table_name), " &
        "CONSTRAINT fk_gc_srs FOREIGN KEY (srs_id) REFERENCES gpkg_spatial_ref_sys (srs_id))"
      Access.Execute(oCnn, SQL)
    End If

    If Access.ExistTable(oCnn, "gpkg_tile_matrix") = False Then
      SQL = "CREATE TABLE gpkg_tile_matrix (table_name TEXT NOT NULL, zoom_level INTEGER NOT NULL, matrix_width INTEGER NOT NULL, matrix_height INTEGER NOT NULL, tile_width INTEGER NOT NULL, tile_height INTEGER NOT NULL, pixel_x_size DOUBLE NOT NULL, pixel_y_size DOUBLE NOT NULL, " &
        "CONSTRAINT pk_ttm PRIMARY KEY (table_name, zoom_level), " &
        "CONSTRAINT fk_tmm_table_name FOREIGN KEY (table_name) REFERENCES gpkg_contents(table_name))"
      Access.Execute(oCnn, SQL)
    End If

    If Access.ExistTable(oCnn, "gpkg_tile_matrix_set") = False Then
      SQL = "CREATE TABLE gpkg_tile_matrix_set (table_name TEXT NOT NULL PRIMARY KEY, srs_id INTEGER NOT NULL, min_x DOUBLE NOT NULL, min_y DOUBLE NOT NULL, max_x DOUBLE NOT NULL, max_y DOUBLE NOT NULL, " &
        "CONSTRAINT fk_gtms_table_name FOREIGN KEY (table_name) REFERENCES gpkg_contents(table_name), " &
        "CONSTRAINT fk_gtms_srs FOREIGN KEY (srs_id) REFERENCES gpkg_spatial_ref_sys (srs_id))"
      Access.Execute(oCnn, SQL)
    End If

    ' Closes the connection again so it is not left open between calls.
    Access.CloseConnection(oCnn, False)

    Return True
  End Function

  ''' <summary>
  ''' Wraps a name in double quotes and doubles any embedded quote, e.g. my"col becomes "my""col".
  ''' It is used for column names; table names are single-quoted instead, after AddFeatureSet strips
  ''' characters from them.
  ''' </summary>
  Private Shared Function QuoteIdentifier(Name As String) As String
    Return """" & Name.Replace("""", """""") & """"
  End Function

  Private Sub ConnectDataBase(FileName As String)

    ' A blank name leaves the current connection as it is.
    If FileName.Trim = "" Then Return

    ' CreateFile writes an empty file, which SQLite then treats as a new database.
    If File.Exists(FileName) = False Then
      SQLiteConnection.CreateFile(FileName)
    End If

    If File.Exists(FileName) = False Then Return

    Dim oX = Access.ConnectDataBase_File(FileName, "", False, False)
    If oX Is Nothing Then Return
    ' Only a SQLiteConnection is accepted, because the rest of the class uses SQLite command and
    ' adapter types on _Cnn.
    If TypeOf oX IsNot SQLiteConnection Then Return

    Dim oCnn As SQLiteConnection = oX

    ' The schema is checked on this temporary connection before the current one is given up.
    If CheckTableStructure(oCnn) = False Then
      oCnn.Dispose()
      oCnn = Nothing
      Return
    End If

    ' The old connection is released only after the new file has been prepared.
    If _Cnn IsNot Nothing Then
      _Cnn.Dispose()
      _Cnn = Nothing
    End If

    ' The connection used for checking is discarded, and a fresh one from ConnectDataBase_File
    ' becomes _Cnn.
    If oCnn IsNot Nothing Then
      oCnn.Dispose()
      oCnn = Nothing
    End If

    _FileName = FileName
    _Cnn = CType(Access.ConnectDataBase_File(FileName, "", False, False), SQLiteConnection)

  End Sub

#End Region 'Private Methods

#Region "Constructor"
  Public Sub New()

  End Sub
  ''' <summary>
  ''' Connects at once; the parameterless constructor waits until FileName is assigned.
  ''' </summary>
  Public Sub New(FileName As String)
    ConnectDataBase(FileName)
  End Sub

#End Region 'Constructor

#Region "Public Methods"

  ''' <summary>
  ''' Releases the connection. _FileName is kept, so assigning the same FileName afterwards exits
  ''' early without reconnecting.
  ''' </summary>
  Public Sub Dispose()
    If _Cnn Is Nothing Then Exit Sub
    Access.CloseConnection(_Cnn, True)
    _Cnn = Nothing
  End Sub

  ''' <summary>
  ''' Returns False without writing anything if it is not connected, the feature set is Nothing, the
  ''' name is blank, the EPSG is 0 or unknown, or the feature type is unsupported. It returns False
  ''' after a rollback if an existing table's geom type differs. Otherwise it returns True, even
  ''' when cancelled, and appends to a table that already exists.
  ''' </summary>
  Public Function AddFeatureSet(oFeatureSet As FeatureSet, EPSG As Integer, FeatureSetName As String, Optional oProgress As Forms.frmProgress = Nothing, Optional ProgressInfoText As String = "") As Boolean

    Dim [Type] As String = ""
    Dim oRes As System.Data.DataSet
    Dim Sb As New StringBuilder
    Dim oCoord As clsCoordinateSystem
    Dim oWriter As GeoPackageGeoWriter
    Dim oCmd As SQLiteCommand
    Dim cnt As Integer = 0

    CancelRequested = False

    If _Cnn Is Nothing Then Return False
    If oFeatureSet Is Nothing Then Return False
    If FeatureSetName.Trim = "" Then Return False
    If EPSG = 0 Then Return False

    ' The name is cleaned before it is used in single-quoted SQL, e.g. "Flur 1/2.a" loses the "/"
    ' to give "Flur 12.a", then gets "_" for the space to give "Flur_12.a", then loses the dot to
    ' give "Flur_12a".
    FeatureSetName = FeatureSetName.Replace(":", "")
    FeatureSetName = FeatureSetName.Replace("/", "")
    FeatureSetName = FeatureSetName.Replace("\", "")
    FeatureSetName = FeatureSetName.Replace(" ", "_")
    FeatureSetName = FeatureSetName.Replace(".", "")
    FeatureSetName = FeatureSetName.Replace("'", "")

    Dim oX As New clsCoordinateSystems
    If oX.IsKnownSystem(EPSG) = False Then Return False

    ' Polygon and line sets are declared as MULTI types and points as POINT. Any other DotSpatial
    ' feature type is rejected.
    Select Case oFeatureSet.FeatureType
      Case DotSpatial.Data.FeatureType.Polygon
        [Type] = "MULTIPOLYGON"
      Case DotSpatial.Data.FeatureType.Line
        [Type] = "MULTILINESTRING"
      Case DotSpatial.Data.FeatureType.Point
        [Type] = "POINT"
      Case Else
        Return False
    End Select

    Access.OpenConnection(_Cnn)

    ' Everything from here to the COMMIT or ROLLBACK below happens in one transaction, which also
    ' keeps the per-row inserts from each committing on their own.
    Access.Execute(_Cnn, "BEGIN TRANSACTION")

    If Access.ExistTable(_Cnn, FeatureSetName) = False Then
      ' The geom column is declared with the geometry type name. GetFieldDataTypeName compares
      ' against that declaration on later appends.
      Access.Execute(_Cnn, "CREATE TABLE '" & FeatureSetName & "' (fid INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL, geom " & [Type] & ")")
    Else
      ' Appending, for example, lines to a table created for polygons is refused and the open
      ' transaction is rolled back.
      If Access.GetFieldDataTypeName(_Cnn, FeatureSetName, "geom") <> [Type] Then
        Access.Execute(_Cnn, "ROLLBACK")
        Access.CloseConnection(_Cnn, False)
        Return False
      End If
    End If

    ' Adds only the attribute columns the table does not have yet; columns that already exist are
    ' reused whatever their declared type.
    For Each Col As DataColumn In oFeatureSet.DataTable.Columns
      If Access.ExistField(_Cnn, FeatureSetName, Col.ColumnName) = False Then
        Sb.Clear()
        Sb.Append("ALTER TABLE '" & FeatureSetName & "' ADD " & QuoteIdentifier(Col.ColumnName) & " " & Access.GetSQLDataType(Col.DataType, eDBMS.eSQLite, "", Col.MaxLength))
        Access.Execute(_Cnn, Sb.ToString)
      End If
    Next

    ' Recomputes the extent so the bounding box written to gpkg_contents covers the current
    ' features.
    oFeatureSet.UpdateExtent()

    If ProgressInfoText.Trim = "" Then
      ProgressInfoText = "Daten werden in Geo-Package geschrieben... Bitte warten..."
    End If

    oWriter = New GeoPackageGeoWriter()

    If oProgress IsNot Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oFeatureSet.Features.Count
        .Value = 0
        .InfoText = ProgressInfoText.Trim
        .AllowCancel = True
        .Refresh()
      End With
    End If

    ' Adds the spatial reference row only if this srs_id is not registered yet. The definition is
    ' the ESRI string without double quotes, and the description is empty.
    If Access.DCount(_Cnn, "*", "gpkg_spatial_ref_sys", "srs_id=" & EPSG) = 0 Then
      oCoord = New clsCoordinateSystem(EPSG)
      Sb.Clear()
      Sb.Append("INSERT INTO gpkg_spatial_ref_sys (")
      Sb.Append("srs_name, srs_id, organization, organization_coordsys_id, definition, description")
      Sb.Append(") VALUES (")
      Sb.Append(clsGlobalFunctions.FormatValue(oCoord.Name, True) & "," & EPSG & ",'EPSG'," & EPSG & ",")
      Sb.Append(clsGlobalFunctions.FormatValue(oCoord.ESRIString.Replace("""", ""), True) & ",''")
      Sb.Append(")")
      Access.Execute(_Cnn, Sb.ToString)
    End If

    ' One INSERT per feature. The column list and the values are both built in DataTable column
    ' order, so they line up.
    For Each feat As Feature In oFeatureSet.Features
      Sb.Clear()
      Sb.Append("INSERT INTO '" & FeatureSetName & "' (geom")
      For Each Col As DataColumn In oFeatureSet.DataTable.Columns
        Sb.Append("," & QuoteIdentifier(Col.ColumnName))
      Next
      Sb.Append(") VALUES (")
      ' The geometry goes in through the single placeholder, bound to the parameter below.
      ' Attribute values are written inline as literals.
      Sb.Append("?")
      For Each Col As DataColumn In oFeatureSet.DataTable.Columns
        If Access.IsColumnNumeric(Col) Then
          ' Commas become dots so that a locale-formatted number such as "3,5" is stored as 3.5.
          Sb.Append("," & clsGlobalFunctions.FormatValue(feat.DataRow(Col.ColumnName).ToString.Replace(",", "."), False, True, "", eDBMS.eSQLite))
        ElseIf Access.IsColumnDate(Col) Then
          ' Dates are stored as text yyyy-MM-dd HH:mm:ss. Values that are not dates are stored as
          ' NULL.
          If IsDate(feat.DataRow(Col.ColumnName)) Then
            Sb.Append(",'" & CDate(feat.DataRow(Col.ColumnName)).ToString("yyyy-MM-dd HH:mm:ss") & "'")
          Else
            Sb.Append(",NULL")
          End If
        Else
          Sb.Append("," & clsGlobalFunctions.FormatValue(feat.DataRow(Col.ColumnName).ToString, True, True))
        End If
      Next
      Sb.Append(")")
      oCmd = _Cnn.CreateCommand
      oCmd.CommandText = Sb.ToString

      ' This is the command's only parameter, so it fills the one "?". The value is the geometry
      ' encoded as GeoPackage binary by GeoPackageGeoWriter.
      oCmd.Parameters.Add("@BinValue", DbType.Binary, Integer.MaxValue - 1)
      oCmd.Parameters("@BinValue").Value = oWriter.Write(feat.Geometry)
      oCmd.ExecuteNonQuery()
      oCmd.Dispose()

      ' The counter counts up to 11 and then resets, so messages are pumped after every 11th
      ' feature. Without a progress form, no messages are pumped during the loop.
      If oProgress IsNot Nothing Then
        oProgress.PerformStep()
        cnt += 1
        If cnt > 10 Then
          Application.DoEvents()
          cnt = 0
        End If
      End If

      ' Cancelling stops after the current insert. The metadata steps below still run, but the
      ' final ROLLBACK discards them along with the rows.
      If CancelRequested = True Then Exit For
    Next

    ' If the table is already registered, its bounding box is only widened. For example, a stored
    ' min_x of 10 with a new MinX of 5 becomes 5, while a stored max_x of 100 with a new MaxX of
    ' 80 stays 100. A NULL bound is always overwritten.
    oRes = Access.GetDataSet(_Cnn, "SELECT * FROM gpkg_contents WHERE LOWER(table_name)='" & FeatureSetName.ToLower & "'")
    If oRes.Tables(0).Rows.Count > 0 Then
      Sb.Clear()
      If oRes.Tables(0).Rows(0).IsNull("min_x") OrElse CDbl(oRes.Tables(0).Rows(0).Item("min_x")) > oFeatureSet.Extent.MinX Then
        If Sb.Length > 0 Then Sb.Append(",")
        Sb.Append("min_x=" & oFeatureSet.Extent.MinX.ToString.Replace(",", "."))
      End If
      If oRes.Tables(0).Rows(0).IsNull("min_y") OrElse CDbl(oRes.Tables(0).Rows(0).Item("min_y")) > oFeatureSet.Extent.MinY Then
        If Sb.Length > 0 Then Sb.Append(",")
        Sb.Append("min_y=" & oFeatureSet.Extent.MinY.ToString.Replace(",", "."))
      End If
      If oRes.Tables(0).Rows(0).IsNull("max_x") OrElse CDbl(oRes.Tables(0).Rows(0).Item("max_x")) < oFeatureSet.Extent.MaxX Then
        If Sb.Length > 0 Then Sb.Append(",")
        Sb.Append("max_x=" & oFeatureSet.Extent.MaxX.ToString.Replace(",", "."))
      End If
      If oRes.Tables(0).Rows(0).IsNull("max_y") OrElse CDbl(oRes.Tables(0).Rows(0).Item("max_y")) < oFeatureSet.Extent.MaxY Then
        If Sb.Length > 0 Then Sb.Append(",")
        Sb.Append("max_y=" & oFeatureSet.Extent.MaxY.ToString.Replace(",", "."))
      End If
      ' No UPDATE is issued when no bound changes; last_change is not touched on this path.
      If Sb.Length > 0 Then
        Access.Execute(_Cnn, "UPDATE gpkg_contents SET " & Sb.ToString & " WHERE LOWER(table_name)='" & FeatureSetName.ToLower & "'")
      End If
    Else
      ' A new registration uses data_type 'features', the cleaned name as both table_name and
      ' identifier, and the current time as last_change.
      Sb.Clear()
      Sb.Append("INSERT INTO gpkg_contents (")
      Sb.Append("table_name, data_type, identifier, description, last_change, min_x, min_y, max_x, max_y, srs_id")
      Sb.Append(") VALUES (")
      Sb.Append(clsGlobalFunctions.FormatValue(FeatureSetName, True) & ",'features'," & clsGlobalFunctions.FormatValue(FeatureSetName, True) & ",")
      Sb.Append("''," & clsGlobalFunctions.FormatDate(Now, _Cnn) & ",")
      Sb.Append(oFeatureSet.Extent.MinX.ToString.Replace(",", ".") & ",")
      Sb.Append(oFeatureSet.Extent.MinY.ToString.Replace(",", ".") & ",")
      Sb.Append(oFeatureSet.Extent.MaxX.ToString.Replace(",", ".") & ",")
      Sb.Append(oFeatureSet.Extent.MaxY.ToString.Replace(",", ".") & ",")
      Sb.Append(EPSG)
      Sb.Append(")")
      Access.Execute(_Cnn, Sb.ToString)
    End If

    ' Registers the geom column once per table, with z and m both set to 0.
    If Access.DCount(_Cnn, "*", "gpkg_geometry_columns", "LOWER(table_name)='" & FeatureSetName.ToLower & "'") = 0 Then
      Sb.Clear()
      Sb.Append("INSERT INTO gpkg_geometry_columns (")
      Sb.Append("table_name, column_name, geometry_type_name, srs_id, z, m")
      Sb.Append(") VALUES (")
      Sb.Append(clsGlobalFunctions.FormatValue(FeatureSetName, True) & ",'geom'," & clsGlobalFunctions.FormatValue([Type], True) & ",")
      Sb.Append(EPSG & ",0,0")
      Sb.Append(")")
      Access.Execute(_Cnn, Sb.ToString)
    End If

    If CancelRequested Then
      Access.Execute(_Cnn, "ROLLBACK")
    Else
      Access.Execute(_Cnn, "COMMIT")
    End If

    Access.CloseConnection(_Cnn, False)

    Return True

  End Function

  ''' <summary>
  ''' Returns the trimmed table_name of each gpkg_contents row whatever its data_type, skips blank
  ''' ones, and returns an empty list when not connected.
  ''' </summary>
  Public Function GetFeatureSets() As List(Of String)

    Dim List As New List(Of String)
    Dim oTbl As New System.Data.DataSet

    If _Cnn Is Nothing Then Return List

    Access.OpenConnection(_Cnn)

    Using cnd As New SQLiteCommand("SELECT table_name FROM gpkg_contents", _Cnn)
      Using oDap As New SQLiteDataAdapter
        oDap.SelectCommand = cnd
        oDap.Fill(oTbl)
      End Using
    End Using

    For Each oRow As DataRow In oTbl.Tables(0).Rows
      If clsGlobalFunctions.NZ(oRow("table_name"), "").ToString.Trim = "" Then Continue For
      List.Add(clsGlobalFunctions.NZ(oRow("table_name"), "").ToString.Trim)
    Next

    oTbl.Dispose()
    oTbl = Nothing

    Access.CloseConnection(_Cnn, False)

    Return List
  End Function

  ''' <summary>
  ''' Matches ignoring case and blanks. It queries the database again on each call, and every Get
  ''' method below calls it first.
  ''' </summary>
  Public Function ExistsFeatureSet(FeatureSetName As String) As Boolean

    Dim oList As New List(Of String)

    If FeatureSetName.Trim = "" Then Return False

    oList = GetFeatureSets()

    For Each Val As String In oList
      If Val.Trim.ToLower = FeatureSetName.Trim.ToLower Then Return True
    Next

    Return False
  End Function

  ''' <summary>
  ''' Returns a DotSpatial feature set passed through Vektorsatz.AusFeatureSet. Each failure also
  ''' returns such a set wrapping an empty polygon set rather than Nothing, so callers see an empty
  ''' result instead of an error.
  ''' </summary>
  Public Function GetFeatureSet(FeatureSetName As String, Optional AddAttributes As Boolean = True,
                                Optional WhereClause As String = "") As DotSpatial.Data.FeatureSet

    Dim oFC As DotSpatial.Data.FeatureSet = Nothing
    Dim oTbl As System.Data.DataSet = Nothing
    Dim oRead As GeoPackageGeoReader
    Dim GeoBin As Byte()
    Dim oGeo As Geometry
    Dim oPM As PrecisionModel
    Dim oCSF As CoordinateSequenceFactory
    Dim [oF] As DotSpatial.Data.IFeature
    Dim GeoCol As String = ""
    Dim oGeoType As String = ""
    Dim EPSG As String = ""

    If _Cnn Is Nothing Then Return Vektorsatz.AusFeatureSet(New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon))
    If FeatureSetName.Trim = "" Then Return Vektorsatz.AusFeatureSet(New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon))
    If ExistsFeatureSet(FeatureSetName) = False Then Return Vektorsatz.AusFeatureSet(New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon))

    Access.OpenConnection(_Cnn)

    oTbl = New System.Data.DataSet

    Using oCmd As New SQLiteCommand("SELECT * FROM gpkg_geometry_columns", _Cnn)
      Using oDap As New SQLiteDataAdapter
        oDap.SelectCommand = oCmd
        oDap.Fill(oTbl)
      End Using
    End Using

    ' Takes the first geometry-column row whose table name matches, ignoring case.
    For Each oRow As DataRow In oTbl.Tables(0).Rows
      If clsGlobalFunctions.NZ(oRow("table_name"), "").ToString.Trim.ToLower <> FeatureSetName.Trim.ToLower Then Continue For

      GeoCol = clsGlobalFunctions.NZ(oRow("column_name"), "").ToString.Trim
      oGeoType = clsGlobalFunctions.NZ(oRow("geometry_type_name"), "").ToString.Trim
      EPSG = clsGlobalFunctions.NZ(oRow("srs_id"), "").ToString.Trim
      Exit For
    Next

    oTbl.Dispose()
    oTbl = Nothing

    ' With no matching row the EPSG stays empty, which is not a number, so the empty result is
    ' returned.
    If BaseClasses.clsGlobalFunctions.IsNumber(EPSG) = False Then
      Access.CloseConnection(_Cnn, False)
      Return Vektorsatz.AusFeatureSet(New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon))
    End If

    Dim oCoord As New clsCoordinateSystems
    If oCoord.IsKnownSystem(CInt(EPSG)) = False Then
      Access.CloseConnection(_Cnn, False)
      Return Vektorsatz.AusFeatureSet(New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon))
    End If

    ' Maps the declared type to a DotSpatial type. "GEOMETRY" and any other name leave oFC as
    ' Nothing, to be decided from the data below.
    Select Case oGeoType.Trim.ToUpper
      Case "MULTIPOLYGON", "POLYGON"
        oFC = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon)
      Case "MULTILINE", "LINE", "MULTILINESTRING", "LINESTRING"
        oFC = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Line)
      Case "MULTIPOINT", "POINT"
        oFC = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
    End Select

    ' The reader uses floating precision and reads X, Y and Z ordinates.
    oPM = New PrecisionModel(PrecisionModels.Floating)
    oCSF = NetTopologySuite.NtsGeometryServices.Instance.DefaultCoordinateSequenceFactory

    oRead = New GeoPackageGeoReader(oCSF, oPM)

    oRead.HandleOrdinates = Ordinates.XYZ

    oTbl = New System.Data.DataSet

    ' The clause is appended as raw SQL, so the caller must pass a valid SQLite condition, e.g.
    ' "fid > 10".
    If WhereClause.Trim <> "" Then
      WhereClause = " WHERE " & WhereClause
    End If

    Using oCmd As New SQLiteCommand("SELECT * FROM '" & FeatureSetName & "'" & WhereClause, _Cnn)
      Using oDap As New SQLiteDataAdapter
        oDap.SelectCommand = oCmd
        oDap.Fill(oTbl)
      End Using
    End Using

    ' For a generic GEOMETRY column, the first row whose geometry decodes to a polygon, line or
    ' point type fixes the set's type. Exit For leaves the row loop, not just the Select.
    Select Case oGeoType.Trim.ToUpper
      Case "GEOMETRY"
        For Each oRow As DataRow In oTbl.Tables(0).Rows
          If oRow(GeoCol) Is DBNull.Value Then Continue For
          GeoBin = CType(oRow(GeoCol), Byte())
          oGeo = oRead.Read(GeoBin)
          If oGeo Is Nothing Then Continue For
          Select Case oGeo.OgcGeometryType
            Case OgcGeometryType.MultiPolygon, OgcGeometryType.Polygon
              oFC = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon)
              Exit For
            Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
              oFC = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Line)
              Exit For
            Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
              oFC = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
              Exit For
          End Select
        Next
    End Select

    ' This is reached when the declared type is unknown or no row gave a usable geometry.
    If oFC Is Nothing Then
      Access.CloseConnection(_Cnn, False)
      Return Vektorsatz.AusFeatureSet(New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon))
    End If

    ' Copies every column except the geometry column, including fid, with its data type.
    If AddAttributes Then
      For Each oCol As DataColumn In oTbl.Tables(0).Columns
        If oCol.ColumnName.Trim.ToUpper = GeoCol.Trim.ToUpper Then Continue For
        oFC.DataTable.Columns.Add(oCol.ColumnName, oCol.DataType, oCol.Expression)
      Next
    End If

    For Each oRow As DataRow In oTbl.Tables(0).Rows
      If oRow(GeoCol) Is DBNull.Value Then Continue For
      GeoBin = CType(oRow(GeoCol), Byte())
      oGeo = oRead.Read(GeoBin)
      If oGeo Is Nothing Then Continue For

      ' Rows whose geometry kind differs from the set's type are skipped, e.g. a LineString in a
      ' polygon set. Kinds not listed here, such as a GeometryCollection, match no case and are
      ' added.
      Select Case oGeo.OgcGeometryType
        Case OgcGeometryType.MultiPolygon, OgcGeometryType.Polygon
          If oFC.FeatureType <> DotSpatial.Data.FeatureType.Polygon Then Continue For
        Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
          If oFC.FeatureType <> DotSpatial.Data.FeatureType.Line Then Continue For
        Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
          If oFC.FeatureType <> DotSpatial.Data.FeatureType.Point Then Continue For
      End Select

      [oF] = oFC.AddFeature(oGeo)
      If AddAttributes Then
        For Each oCol As DataColumn In oTbl.Tables(0).Columns
          ' Skips columns that were not copied into the set, such as the geometry column.
          If [oF].DataRow.Table.Columns.Contains(oCol.ColumnName) = False Then Continue For
          [oF].DataRow(oCol.ColumnName) = oRow(oCol.ColumnName)
        Next
      End If
    Next

    oTbl?.Dispose()
    oTbl = Nothing

    Access.CloseConnection(_Cnn, False)

    ' Records whether attribute values were loaded along with the geometries.
    oFC.AttributesPopulated = AddAttributes

    ' Sets the projection as a PROJ4 string derived from the stored EPSG code.
    Dim oC As New clsCoordinateSystem(CInt(EPSG))
    oFC.ProjectionString = oC.PROJ4String

    Return Vektorsatz.AusFeatureSet(oFC)

  End Function

  ''' <summary>
  ''' Returns up to MaxRows distinct values of one column, with the column name quoted. It returns
  ''' Nothing when not connected or when the table is not registered.
  ''' </summary>
  Public Function GetDistinctAttributeValues(FeatureSetName As String, ColumnName As String, Optional MaxRows As Integer = 1000) As DataTable

    Dim oRes As System.Data.DataSet = Nothing

    If _Cnn Is Nothing Then Return Nothing
    If FeatureSetName.Trim = "" Then Return Nothing
    If ExistsFeatureSet(FeatureSetName) = False Then Return Nothing

    Access.OpenConnection(_Cnn)

    oRes = Access.GetDataSet(_Cnn, "SELECT DISTINCT(" & QuoteIdentifier(ColumnName) & ") FROM '" & FeatureSetName & "'", 0, False, Nothing, True, MaxRows)

    Access.CloseConnection(_Cnn, False)

    Return oRes.Tables(0)
  End Function

  ''' <summary>
  ''' Returns the attribute columns without the geometry column. GetGeoColumnName opens and closes
  ''' the connection itself, so it is called before OpenConnection here.
  ''' </summary>
  Public Function GetDataColumns(FeatureSetName As String) As List(Of DataColumn)

    Dim List As New List(Of DataColumn)
    Dim oRes As System.Data.DataSet = Nothing
    Dim GeoColumn As String = ""

    If _Cnn Is Nothing Then Return List
    If FeatureSetName.Trim = "" Then Return List
    If ExistsFeatureSet(FeatureSetName) = False Then Return List

    GeoColumn = GetGeoColumnName(FeatureSetName)

    Access.OpenConnection(_Cnn)

    ' WHERE 1=0 returns no rows, so only the column schema is read.
    oRes = Access.GetDataSet(_Cnn, "SELECT * FROM '" & FeatureSetName & "' WHERE 1=0")

    For Each Col As DataColumn In oRes.Tables(0).Columns
      If Col.ColumnName.Trim.ToLower = GeoColumn.Trim.ToLower Then Continue For
      List.Add(Col)
    Next

    Access.CloseConnection(_Cnn, False)

    Return List
  End Function

  Public Function GetFeatureCount(FeatureSetName As String) As Integer

    Dim C As Integer = 0

    If _Cnn Is Nothing Then Return 0
    If FeatureSetName.Trim = "" Then Return 0
    If ExistsFeatureSet(FeatureSetName) = False Then Return 0

    Access.OpenConnection(_Cnn)

    ' NZ turns a null count into 0.
    C = clsGlobalFunctions.NZ(Access.DCount(_Cnn, "*", "'" & FeatureSetName & "'"), 0)

    Access.CloseConnection(_Cnn, False)

    Return C
  End Function

  ''' <summary>
  ''' Reads srs_id from gpkg_contents rather than gpkg_geometry_columns. A missing or non-numeric
  ''' value gives 0.
  ''' </summary>
  Public Function GetEPSG(FeatureSetName As String) As Integer

    Dim strEPSG As String = ""

    If _Cnn Is Nothing Then Return 0
    If FeatureSetName.Trim = "" Then Return 0
    If ExistsFeatureSet(FeatureSetName) = False Then Return 0

    Access.OpenConnection(_Cnn)

    strEPSG = clsGlobalFunctions.NZ(Access.DLookup(_Cnn, "srs_id", "gpkg_contents", "LOWER(table_name)=" & clsGlobalFunctions.FormatValue(FeatureSetName.ToLower, True)), 0).ToString.Trim

    If BaseClasses.clsGlobalFunctions.IsNumber(strEPSG) = False Then
      strEPSG = "0"
    End If

    Access.CloseConnection(_Cnn, False)

    Return CInt(strEPSG)
  End Function

  ''' <summary>
  ''' Returns the spelling stored in gpkg_contents, e.g. "flur_12a" gives "Flur_12a", or "" when
  ''' none is found.
  ''' </summary>
  Public Function GetFeatureSetName(FeatureSetName As String) As String
    Dim strN As String = ""

    If _Cnn Is Nothing Then Return ""
    If FeatureSetName.Trim = "" Then Return ""
    If ExistsFeatureSet(FeatureSetName) = False Then Return ""

    Access.OpenConnection(_Cnn)

    strN = clsGlobalFunctions.NZ(Access.DLookup(_Cnn, "table_name", "gpkg_contents", "LOWER(table_name)=" & clsGlobalFunctions.FormatValue(FeatureSetName.ToLower, True)), "").ToString.Trim

    Access.CloseConnection(_Cnn, False)

    Return strN.Trim
  End Function

  ''' <summary>
  ''' Gives "" when no gpkg_geometry_columns row exists for the table.
  ''' </summary>
  Public Function GetGeoColumnName(FeatureSetName As String) As String
    Dim strN As String = ""

    If _Cnn Is Nothing Then Return ""
    If FeatureSetName.Trim = "" Then Return ""
    If ExistsFeatureSet(FeatureSetName) = False Then Return ""

    Access.OpenConnection(_Cnn)

    strN = clsGlobalFunctions.NZ(Access.DLookup(_Cnn, "column_name", "gpkg_geometry_columns", "LOWER(table_name)=" & clsGlobalFunctions.FormatValue(FeatureSetName.ToLower, True)), "").ToString.Trim

    Access.CloseConnection(_Cnn, False)

    Return strN.Trim
  End Function

#End Region


End Class
