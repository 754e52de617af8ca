' Writes a text value from a polygon shapefile into database records whose WGS84 point lies in a
' polygon. SetShapeFile loads the file into a private in-memory feature set: polygons are
' reprojected to EPSG 4326 and only one string attribute is kept. CalculateValues needs that set
' and returns False while it is missing or empty. It reads the tblDaten rows inside the set's
' bounding box and tests each point against candidate polygons. The matched polygon's text, with
' DataBase_Praefix in front, goes into a tblDetails user item, a tblDaten column, or both. Dispose
' closes the set.
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class clsSpatial_Field_Calulator
  ''' <summary>
  ''' Progress window, created anew on each CalculateValues call and closed when it returns.
  ''' </summary>
  Private _Progress As NORNERIO.Standard.Components.Forms.frmProgress

  ''' <summary>
  ''' In-memory polygons in EPSG 4326 with a single string column named after _ShapeFile_Field;
  ''' Nothing until SetShapeFile succeeds.
  ''' </summary>
  Private _ShapeFile_Features As DotSpatial.Data.IFeatureSet = Nothing
  Private _ShapeFile_Path As String = ""
  Private _ShapeFile_EPSG As Integer = 0
  Private _ShapeFile_Field As String = ""

  ''' <summary>
  ''' Chooses the tblDaten column CalculateValues writes; the member names match the column names
  ''' used in its UPDATE statements.
  ''' </summary>
  Public Enum eSpatialCalcDataBaseField
    Kein = 0
    Merkmal = 1
    Region = 2
    Bemerkung = 3
  End Enum

  Public Property Application As clsApplication

  Private _WhereClause As String = ""

  ''' <summary>
  ''' False appends the new text to the existing column or user item text without a separator; True
  ''' replaces it.
  ''' </summary>
  Public Property ClearDataBaseValue As Boolean = False
  Public Property DataBaseField As eSpatialCalcDataBaseField = eSpatialCalcDataBaseField.Kein
  Public Property WhereClause As String
    Set(value As String)
      ' Trimmed here and added to the bounding-box filter in parentheses with AND, so it must be a
      ' condition valid on tblDaten (alias A); empty adds nothing.
      _WhereClause = value.Trim
    End Set
    Get
      Return _WhereClause
    End Get
  End Property
  ''' <summary>
  ''' Put in front of every non-empty shapefile value; an empty shapefile value gets no prefix.
  ''' </summary>
  Public Property DataBase_Praefix As String = ""
  ''' <summary>
  ''' UserItem key in tblDetails; when blank, tblDetails is neither read nor written.
  ''' </summary>
  Public Property DataBaseField_User As String = ""

  Public ReadOnly Property ShapeFile_Field As String
    Get
      Return _ShapeFile_Field
    End Get
  End Property

  Public ReadOnly Property ShapeFile_Path As String
    Get
      Return _ShapeFile_Path
    End Get
  End Property

  Public ReadOnly Property ShapeFile_EPSG As Integer
    Get
      Return _ShapeFile_EPSG
    End Get
  End Property

  ''' <summary>
  ''' Returns False if the file is missing, no EPSG is given or found in the projection file, or
  ''' ShapeField is not a column. EPSG 0 means the code reads the projection file next to the
  ''' shapefile.
  ''' </summary>
  Public Function SetShapeFile(FileName As String, ShapeField As String, Optional EPSG As Integer = 0) As Boolean
    ' The previous set is closed first, so a failed call leaves nothing loaded and CalculateValues
    ' then returns False. The field, path and EPSG properties still hold their old values.
    _ShapeFile_Features?.Close()
    _ShapeFile_Features = Nothing
    If IO.File.Exists(FileName) = False Then Return False
    If EPSG = 0 Then
      If Application.NetObjects.CoordSys.FromESRIPRJFile(FileName) AndAlso Application.NetObjects.CoordSys.EPSG > 0 Then EPSG = Application.NetObjects.CoordSys.EPSG
    End If
    ' Without a source EPSG, AddFeature cannot reproject to 4326.
    If EPSG = 0 Then Return False

    Dim r As DotSpatial.Data.FeatureSet = DotSpatial.Data.FeatureSet.Open(FileName)

    If r.DataTable.Columns.Contains(ShapeField) = False Then
      ' The opened file is closed before returning, so a failed check does not keep it open.
      r?.Close()
      Return False
    End If

    _ShapeFile_Field = ShapeField
    _ShapeFile_Path = FileName
    _ShapeFile_EPSG = EPSG

    ' Always Nothing here, because the start of the method cleared it, so every successful call
    ' builds a fresh set.
    If _ShapeFile_Features Is Nothing Then
      _ShapeFile_Features = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon)
      _ShapeFile_Features.DataTable.Columns.Add(_ShapeFile_Field, Type.GetType("System.String"))
    End If

    For Each Feature As DotSpatial.Data.Feature In r.Features
      AddFeature(Feature)
    Next
    r?.Close()

    Return True
  End Function

  ''' <summary>
  ''' Copies one feature into the in-memory set. Geometries not already in 4326 are reprojected
  ''' first. A failed projection, or any type other than a single Polygon (MultiPolygon included),
  ''' drops the feature without notice. A null attribute is stored as "".
  ''' </summary>
  Private Sub AddFeature(Feature As DotSpatial.Data.Feature)
    Dim Geometry As NetTopologySuite.Geometries.Geometry = Feature.Geometry

    If _ShapeFile_EPSG <> 4326 Then
      If Application.NetObjects.Projection.ProjectGeometry(Geometry, _ShapeFile_EPSG, 4326) = False Then
        Return
      End If
    End If

    If Geometry.OgcGeometryType <> NetTopologySuite.Geometries.OgcGeometryType.Polygon Then Return

    Dim r As DotSpatial.Data.IFeature = _ShapeFile_Features.AddFeature(Geometry)
    r.DataRow.Item(_ShapeFile_Field) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Feature.DataRow.Item(_ShapeFile_Field), "").ToString.Trim
  End Sub

  Public Function CalculateValues() As Boolean
    If _ShapeFile_Features Is Nothing Then Return False
    If _ShapeFile_Features.Features.Count = 0 Then Return False

    Dim s As New Text.StringBuilder

    Dim xWGS84 As Double
    Dim yWGS84 As Double
    Dim GUID_Daten As String
    Dim ID_Kategorie As Integer
    Dim UserItem As String
    Dim Bemerkung As String
    Dim Merkmal As String
    Dim Region As String

    Dim Count As Integer = 0

    Dim zShape As List(Of DotSpatial.Data.IFeature)
    Dim zFeature As DotSpatial.Data.IFeature
    Dim IsMatch As Boolean
    Dim zGeometry As NetTopologySuite.Geometries.Geometry
    Dim Value As String
    Dim Factory As NetTopologySuite.Geometries.GeometryFactory = Nothing

    Factory = NetTopologySuite.NtsGeometryServices.Instance.CreateGeometryFactory()
    ' Refreshes Extent so that the bounding box used in the query covers every polygon added by
    ' AddFeature.
    _ShapeFile_Features.UpdateExtent()

    _Progress = New Standard.Components.Forms.frmProgress(False)
    With _Progress
      .InfoText = "Erstelle Datenbank-Abfrage... Bitte warten..."
      .Title = Application.Version.AppTitle
      .MinValue = 0
      .MaxValue = 100
      .Value = 0
      .Increment = 1
      .AllowCancel = True
      .Show(Application.System.MainWindow)
    End With

    s.Clear()
    If DataBaseField_User.Trim = "" Then
      ' The constant '' keeps the column list identical to the other branch, so the later
      ' r("UserItem") read works in both cases.
      s.Append("SELECT xWGS84 AS xWGS84,yWGS84 AS yWGS84,GUID_Daten AS GUID_Daten,ID_Kategorie AS ID_Kategorie,'' AS UserItem,Bemerkung AS Bemerkung,Merkmal AS Merkmal,Region AS Region FROM tblDaten A WHERE ")
    Else
      s.Append("SELECT xWGS84 AS xWGS84,yWGS84 AS yWGS84,GUID_Daten AS GUID_Daten,ID_Kategorie AS ID_Kategorie," &
               "(SELECT Wert FROM tblDetails WHERE UserItem='" & DataBaseField_User.Replace("'", "''") & "' AND GUID_Daten=A.GUID_Daten) AS UserItem," &
               "Bemerkung AS Bemerkung,Merkmal AS Merkmal,Region AS Region " &
               "FROM tblDaten A WHERE ")
    End If
    s.Append("(")
    ' ToString follows the current culture, so a German system writes 8,123; replacing the comma
    ' gives the SQL literal 8.123.
    s.Append("xWGS84 >= " & _ShapeFile_Features.Extent.MinX.ToString.Replace(",", ".") & " AND xWGS84 <= " & _ShapeFile_Features.Extent.MaxX.ToString.Replace(",", ".") & " AND ")
    s.Append("yWGS84 >= " & _ShapeFile_Features.Extent.MinY.ToString.Replace(",", ".") & " AND yWGS84 <= " & _ShapeFile_Features.Extent.MaxY.ToString.Replace(",", "."))
    s.Append(")")

    If _WhereClause.Trim <> "" Then
      s.Append(" AND (" & _WhereClause & ")")
    End If

    Dim oDataSet As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, s.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)
    With _Progress
      .InfoText = "Shape-Informationen werden verarbeitet... Bitte warten..."
      ' One step per returned row, so PerformStep runs the bar from 0 to the row count.
      .MaxValue = oDataSet.Tables(0).Rows.Count
      .Refresh()
    End With

    For Each r As DataRow In oDataSet.Tables(0).Rows

      ' Cancel needs confirmation; answering No clears the flag and processing goes on with the
      ' next row.
      If _Progress.IsCancelClicked = True Then
        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
          _Progress.CloseProgress()
          Return False
        End If
        _Progress.IsCancelClicked = False
      End If

      xWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("xWGS84"), 0))
      yWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("yWGS84"), 0))
      GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("GUID_Daten"), "").ToString
      ID_Kategorie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Kategorie"), 0)
      UserItem = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("UserItem"), "")
      Bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Bemerkung"), "")
      Merkmal = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Merkmal"), "")
      Region = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Region"), "")

      _Progress?.PerformStep()

      Count += 1
      If Count > 300 Then
        Count = 0
      End If

      If GUID_Daten.Trim = "" Then Continue For
      ' The point (0,0) is treated as having no coordinate and is skipped.
      If xWGS84 = 0.0 AndAlso yWGS84 = 0.0 Then Continue For

      ' A box 0.000001 degrees wide around the point returns candidate features near it; the exact
      ' geometric test below decides the match.
      zShape = _ShapeFile_Features.Select(New DotSpatial.Data.Extent(xWGS84, yWGS84, xWGS84 + 0.000001, yWGS84 + 0.000001))
      If zShape.Count = 0 Then Continue For

      For z As Integer = 0 To zShape.Count - 1
        zFeature = zShape.Item(z)
        zGeometry = zFeature.Geometry
        If zGeometry Is Nothing Then Continue For

        IsMatch = False
        If IsMatch = False Then
          ' Distance 0 accepts points on the polygon boundary as well as inside; Contains is the
          ' second test.
          If zGeometry.Distance(Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))) = 0.0 Then IsMatch = True
        End If
        If IsMatch = False Then
          If zGeometry.Contains(Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))) = True Then IsMatch = True
        End If

        If IsMatch = True Then
          ' Example: prefix "GEM-" and attribute " Nord " give "GEM-Nord"; a blank attribute gives
          ' "".
          If zFeature.DataRow(_ShapeFile_Field).ToString.Trim <> "" Then
            Value = DataBase_Praefix & zFeature.DataRow(_ShapeFile_Field).ToString.Trim
          Else
            Value = ""
          End If

          ' Keeps the plain shapefile text, because Value is extended with the old user item below
          ' and must be reset before the tblDaten update.
          Dim ShapeValue As String = Value
          If DataBaseField_User.Trim <> "" Then
            ' The old detail row is deleted first, so each GUID keeps at most one entry for this
            ' user item. SQL Server and Oracle match the key case-insensitively; other systems
            ' match it exactly.
            Select Case Application.Database.DBMS
              Case eDBMS.eSQLServer
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE UPPER(UserItem)=UPPER('" & DataBaseField_User.Replace("'", "''") & "') AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
              Case eDBMS.eOracle
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE UPPER(UserItem)=UPPER('" & DataBaseField_User.Replace("'", "''") & "') AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
              Case Else
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE UserItem='" & DataBaseField_User.Replace("'", "''") & "' AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            End Select

            ' Example: old user item "A;" and Value "GEM-Nord" become "A;GEM-Nord".
            If ClearDataBaseValue = False And UserItem.Trim <> "" Then Value = UserItem & Value
            ' If the combined value is blank, the detail row stays deleted and nothing is
            ' inserted.
            If Value.Trim <> "" Then
              s.Clear()
              s.Append("INSERT INTO tblDetails (GUID_Details,ID_UF,UserItem,Wert,GUID_Daten) VALUES (")
              s.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, Application.Database.OLEDBConnection) & ",0," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(DataBaseField_User) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(Value) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection) & ")")
              Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, s.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
              ' The tblDaten change date is updated only when a detail row was inserted.
              Call clsGlobalFunctions.UpdateChangeDateByGUID(Me.Application, clsCloudTables.eCloudTables.tblDaten, GUID_Daten)
            End If
          End If

          Value = ShapeValue
          ' Value here holds only the shapefile text, without the old user field text. Kein
          ' updates no tblDaten column.
          Select Case DataBaseField
            Case eSpatialCalcDataBaseField.Bemerkung
              ' Same append rule as for the user item, applied to the row's own Bemerkung value
              ' read by the query.
              If ClearDataBaseValue = False And Bemerkung.Trim <> "" Then
                Value = Bemerkung & Value
              End If
              s.Clear()
              s.Append("UPDATE tblDaten SET Bemerkung='" & Value.Replace("'", "''") & "',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, False) & " WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection))
              Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, s.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

            Case eSpatialCalcDataBaseField.Merkmal
              If ClearDataBaseValue = False And Merkmal.Trim <> "" Then
                Value = Merkmal & Value
              End If
              s.Clear()
              s.Append("UPDATE tblDaten SET Merkmal='" & Value.Replace("'", "''") & "',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, False) & " WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection))
              Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, s.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

            Case eSpatialCalcDataBaseField.Region
              If ClearDataBaseValue = False And Region.Trim <> "" Then
                Value = Region & Value
              End If
              s.Clear()
              s.Append("UPDATE tblDaten SET Region='" & Value.Replace("'", "''") & "',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, False) & " WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection))
              Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, s.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
          End Select

          ' Only the first matching polygon is applied. With overlapping polygons, the order
          ' returned by Select decides which one wins.
          Exit For
        End If

      Next

    Next

    _Progress?.CloseProgress()
    Return True
  End Function

  ''' <summary>
  ''' Closes the feature set; SetShapeFile must run again before the next CalculateValues.
  ''' </summary>
  Public Sub Dispose()
    _ShapeFile_Features?.Close()
    _ShapeFile_Features = Nothing
  End Sub

End Class
