' Sets, compares and clears the location's geometry and its coordinate and grid fields, deletes a
' location or hands its references to a replacement, and edits the location's region and
' location-type mappings. The TK25 and LAEA setters pass the grid input to the shared Fundpunkt
' object of _App.NetObjects, then copy its coordinates, grid codes and tolerance into the fields
' and build a WGS84 point. SetNewGeometry reprojects any geometry to EPSG 4326 and fills the
' coordinates from it. The setters end with UpdateBBox so the bounding-box fields follow
' _Geometry. Mapping edits only change lazily loaded lists and set change flags, while Delete
' writes SQL statements and then calls Store.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NetTopologySuite
Imports NetTopologySuite.Geometries

Partial Public Class clsOrt

    ''' <summary>
    ''' Plain value holder with a year, species id, habitat id, count and label; nothing in this
    ''' part of the class reads or fills it.
    ''' </summary>
    Public Structure udtFFHData

        Public Jahr As Integer
        Public ID_Art As Integer
        ''' <summary>Lebensraumtyp, Habitatnummer etc.</summary>
        Public ID_LRT As Integer
        Public Anzahl As Integer
        Public Bezeichnung As String

    End Structure

#Region "Properties"

#End Region

#Region "SETTER"

    ''' <summary>Ort aus TK25 erstellen, Projektion in WGS84</summary>
    Public Function SetNewOrtTK25(ByVal NewMTB As Integer, ByVal NewRaster As String) As Boolean

        ' A numeric raster string goes to Fundpunkt as given; any other string is replaced by 0,
        ' and the quadrant is then set to 0 as well.
        If IsNumber(NewRaster) Then
            _App.NetObjects.Fundpunkt.SetNewFundpunktTK25(NewMTB, NewRaster)
            ' The quadrant is the first character of the raster string, so raster "234" gives
            ' quadrant "2".
            _MTBQ = NewRaster.Substring(0, 1)
        Else
            _App.NetObjects.Fundpunkt.SetNewFundpunktTK25(NewMTB, 0)
            _MTBQ = 0
        End If

        ' If no coordinates can be derived, nothing is changed and the function returns
        ' False below.
        If _App.NetObjects.Fundpunkt.HasCoordinates Then
            ' The values are read back from Fundpunkt after SetNewFundpunktTK25, so they reflect
            ' the grid cell just passed in.
            _xWGS84 = _App.NetObjects.Fundpunkt.X
            _yWGS84 = _App.NetObjects.Fundpunkt.Y
            _ID_Toleranz = _App.NetObjects.Fundpunkt.Toleranz
            _MTB = NewMTB
            _Raster = NewRaster
            _LAEACellCode = _App.NetObjects.Fundpunkt.LAEA10CellCode
            ' The length of the TK25 raster string sets the precision of the LAEA raster value, so
            ' "234" asks for a 3-character value.
            _LAEARaster = _App.NetObjects.Fundpunkt.LAEA10RasterValue(NewRaster.Length)
            _LAEA1CellCode = _App.NetObjects.Fundpunkt.LAEA1CellCode
            ' Any earlier height no longer belongs to the new grid point and is reset to 0.
            _Hoehe = 0
            _Geometry = _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
            _HasChanges = True
            _HasChangesGeometry = True
            ' Grid values are marked as calculated here because they were all filled from
            ' Fundpunkt; SetNewGeometry sets this to False instead.
            _IsRasterValuesCalc = True
            UpdateBBox()
        End If

        ' Returns the same HasCoordinates test that guarded the update, so False means every field
        ' kept its old value.
        Return _App.NetObjects.Fundpunkt.HasCoordinates

    End Function

    ''' <summary>Ort erstellen aus LAEA</summary>
    Public Sub SetNewOrtLAEA(ByVal NewLAEA As Integer, ByVal NewRaster As String)

        ' Mirrors SetNewOrtTK25 with LAEA as the input grid, but returns nothing, so a caller
        ' cannot tell whether any field changed.
        If IsNumber(NewRaster) Then
            _App.NetObjects.Fundpunkt.SetNewFundpunktLAEA(NewLAEA, NewRaster)
        Else
            _App.NetObjects.Fundpunkt.SetNewFundpunktLAEA(NewLAEA, 0)
        End If

        If _App.NetObjects.Fundpunkt.HasCoordinates Then
            _xWGS84 = _App.NetObjects.Fundpunkt.X
            _yWGS84 = _App.NetObjects.Fundpunkt.Y
            _ID_Toleranz = _App.NetObjects.Fundpunkt.Toleranz
            _MTB = _App.NetObjects.Fundpunkt.TK25Raster
            _MTBQ = _App.NetObjects.Fundpunkt.TK25Quadrant
            ' The TK25 raster is taken from Fundpunkt's default indexer at the same length as the
            ' LAEA raster string, and the TK25 sheet and quadrant come from Fundpunkt as well.
            _Raster = _App.NetObjects.Fundpunkt(NewRaster.Length)
            _LAEACellCode = _App.NetObjects.Fundpunkt.LAEA10CellCode
            ' The LAEA raster is stored exactly as passed in, even when a non-numeric string made
            ' Fundpunkt use 0.
            _LAEARaster = NewRaster
            _LAEA1CellCode = _App.NetObjects.Fundpunkt.LAEA1CellCode
            _Hoehe = 0
            _Geometry = _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
            _HasChanges = True
            _HasChangesGeometry = True
            _IsRasterValuesCalc = True
            UpdateBBox()
        End If

    End Sub

    ''' <summary>
    ''' Area, length and perimeter are always cleared. When DeleteCoords is False and a stored
    ''' coordinate pair exists, only the shape is dropped and replaced by a point at those WGS84
    ''' coordinates, so a polygon becomes its stored centre point. The bounding box is not
    ''' recalculated here.
    ''' </summary>
    Public Sub DeleteGeometry(ByVal DeleteCoords As Boolean)

        _Area = 0
        _Length = 0
        _Perimeter = 0

        ' A pair of exactly 0/0 counts as no coordinates, so all location and grid fields are
        ' cleared even when DeleteCoords is False.
        If DeleteCoords OrElse (_xWGS84 = 0 AndAlso _yWGS84 = 0) Then
            _Geometry = Nothing
            _xWGS84 = 0
            _yWGS84 = 0
            _MTB = Nothing
            _MTBQ = Nothing
            _Raster = ""
            _LAEACellCode = Nothing
            _LAEA1CellCode = Nothing
            _LAEARaster = ""
            _ID_Toleranz = 0
            _Hoehe = Nothing
        Else
            _Geometry = _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
        End If

        _HasChanges = True
        _HasChangesGeometry = True

    End Sub

    ''' <summary>
    ''' Vergleicht 2 Geometrien miteinander. Das ist nützlich um zu sehen ob eine Geometrie verändert wurde ohne sie als neu in die Datenbank zu schreiben.
    ''' </summary>
    Public Function IsGeometryEqual(ByVal Geometry As Geometries.Geometry, ByVal EPSG As Integer) As Boolean

        ' completely empty
        If Geometry Is Nothing Then Return False
        ' empty but geometry in table
        If _Geometry Is Nothing Then Return False

        ' Works on a copy, so unwrapping and reprojection below never alter the argument.
        Dim SetNewGeometry As Geometries.Geometry = Geometry.Copy

        If TypeOf SetNewGeometry Is MultiPoint Then
            ' A MultiPoint with one member is unwrapped to a Point so it can match a stored Point
            ' built with CreatePoint.
            If DirectCast(SetNewGeometry, MultiPoint).Geometries.Length = 1 Then
                SetNewGeometry = DirectCast(SetNewGeometry, MultiPoint).Geometries(0)
            End If
        End If

        Dim xWGS84, yWGS84 As Double

        If SetNewGeometry.OgcGeometryType = Geometries.OgcGeometryType.Point Then
            xWGS84 = DirectCast(SetNewGeometry, Geometries.Point).X
            yWGS84 = DirectCast(SetNewGeometry, Geometries.Point).Y
            ' Points are reprojected through their x/y pair to EPSG 4326, the system _Geometry is
            ' kept in; a failed projection counts as not equal.
            If EPSG <> 4326 Then If Not _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, EPSG, 4326) Then Return False
            SetNewGeometry = _App.NetObjects.CreatePoint(xWGS84, yWGS84)
        Else
            If EPSG <> 4326 Then If Not _App.NetObjects.Projection.ProjectGeometry(SetNewGeometry, EPSG, 4326) Then Return False
        End If

        ' Cheap structural checks run first: differing part or vertex counts end the comparison
        ' before any coordinate is rounded.
        If _Geometry.NumGeometries <> SetNewGeometry.NumGeometries Then Return False
        If _Geometry.NumPoints <> SetNewGeometry.NumPoints Then Return False
        ' Values are rounded to 8 decimals; in degrees that is about 1 mm on the ground, so
        ' smaller differences count as equal.
        If Math.Round(_Geometry.EnvelopeInternal.MinX, 8) <> Math.Round(SetNewGeometry.EnvelopeInternal.MinX, 8) Then Return False
        If Math.Round(_Geometry.EnvelopeInternal.MinY, 8) <> Math.Round(SetNewGeometry.EnvelopeInternal.MinY, 8) Then Return False
        If Math.Round(_Geometry.EnvelopeInternal.MaxX, 8) <> Math.Round(SetNewGeometry.EnvelopeInternal.MaxX, 8) Then Return False
        If Math.Round(_Geometry.EnvelopeInternal.MaxY, 8) <> Math.Round(SetNewGeometry.EnvelopeInternal.MaxY, 8) Then Return False

        ' Vertices are compared by position, so the same ring started at another vertex or traced
        ' in reverse returns False.
        For i = 0 To _Geometry.NumPoints - 1
            If Math.Round(_Geometry.Coordinates(i).X, 8) <> Math.Round(SetNewGeometry.Coordinates(i).X, 8) Then Return False
            If Math.Round(_Geometry.Coordinates(i).Y, 8) <> Math.Round(SetNewGeometry.Coordinates(i).Y, 8) Then Return False
        Next

        Return True

    End Function

    ''' <summary>Ortsgeometrie setzen. Transformiert Koordinaten ggf. nach WGS84.</summary>
    ''' <param name="NewGeometry">Geometrie (beliebiges Koordinatensystem spezifiziert durch EPSG)</param>
    ''' <param name="EPSG">EPSG der anzugebenden Geometrie</param>
    ''' <remarks>Aus GUI verwenden!</remarks>
    Public Sub SetNewGeometry(ByVal NewGeometry As Geometries.Geometry, ByVal EPSG As Integer, Optional UpdatePoint As Boolean = True)

        ' leer
        If NewGeometry Is Nothing Then Return

        Dim xNew, yNew As Double
        ' für Punkte immer 4326

        ' WGS84
        Dim Success As Boolean
        ' All changes below act on this copy; the argument is left as it was.
        Dim WorkGeometry As Geometries.Geometry = NewGeometry.Copy

        Dim AreaFor1 As Double
        Dim LengthFor1 As Double

        If TypeOf WorkGeometry Is MultiPoint Then
            If DirectCast(WorkGeometry, MultiPoint).Geometries.Length = 1 Then
                WorkGeometry = DirectCast(WorkGeometry, MultiPoint).Geometries(0)
            End If
        ElseIf TypeOf WorkGeometry Is Polygon Then
            ' An invalid polygon is rebuilt with Buffer(0), which in NetTopologySuite yields a
            ' valid polygon of the same area, such as one without self-intersections.
            If Not WorkGeometry.IsValid Then
                WorkGeometry = WorkGeometry.Buffer(0)
            End If
        ElseIf TypeOf WorkGeometry Is MultiPolygon Then
            If Not WorkGeometry.IsValid Then
                WorkGeometry = WorkGeometry.Buffer(0)
            End If
        End If

        If WorkGeometry.OgcGeometryType = Geometries.OgcGeometryType.Point Then
            xNew = DirectCast(WorkGeometry, Geometries.Point).X
            yNew = DirectCast(WorkGeometry, Geometries.Point).Y
            ' A point has no area or length, so both stay 0 for the point branch.
            AreaFor1 = 0
            LengthFor1 = 0
            ' Projektion nach 4326, nötig für Punkt Abspeicherung
            If EPSG <> 4326 Then
                ' Success stays False when the projection fails; then _Geometry and the
                ' coordinates keep their old values, but UpdateBBox still runs at the end.
                If _App.NetObjects.Projection.ProjectPoint(xNew, yNew, EPSG, 4326) Then Success = True
            Else
                Success = True
            End If
            WorkGeometry = _App.NetObjects.CreatePoint(xNew, yNew)
        Else
            ' Area and length are measured before reprojection, in the source EPSG; if that fails
            ' both are stored as 0 rather than aborting.
            If Not _App.NetObjects.GISFunctions.GetAreaAndLength(WorkGeometry, EPSG, AreaFor1, LengthFor1) Then
                AreaFor1 = 0
                LengthFor1 = 0
            End If
            ' Projektion nach 4326, nötig für Punkt Abspeicherung
            If EPSG <> 4326 Then
                If _App.NetObjects.Projection.ProjectGeometry(WorkGeometry, EPSG, 4326) Then Success = True
            Else
                Success = True
            End If
            ' The centre point is taken after reprojection, so xNew and yNew are WGS84 values like
            ' those of the point branch.
            Dim CenterPoint As Coordinate = _App.NetObjects.GISFunctions.GetCenterPoint(WorkGeometry)
            xNew = CenterPoint.X
            yNew = CenterPoint.Y
        End If


        ' The geometry is replaced even when UpdatePoint is False; in that case only the geometry
        ' change flag is set, not _HasChanges.
        If Success Then
            _Geometry = WorkGeometry
            _HasChangesGeometry = True
        End If

        ' With UpdatePoint False the previous coordinates, area, length, tolerance and height stay
        ' as they were.
        If Success AndAlso UpdatePoint Then

            _xWGS84 = xNew
            _yWGS84 = yNew
            _Area = AreaFor1
            _Length = LengthFor1
            ' A fixed tolerance id of 1 overwrites whatever value a grid setter had taken from
            ' Fundpunkt.
            _ID_Toleranz = 1
            _Hoehe = 0

            _HasChanges = True
            ' Grid fields such as MTB and LAEA codes are not touched here and are marked as not
            ' calculated for the new coordinates.
            _IsRasterValuesCalc = False

            Select Case _Geometry.OgcGeometryType
                Case Geometries.OgcGeometryType.Point
                    ' A 2D NetTopologySuite point reports Z as NaN, so the height stays 0 unless
                    ' the point carries a real Z; CInt rounds it, e.g. 123.6 becomes 124.
                    If Not Double.IsNaN(CDbl_DE(NZ(DirectCast(_Geometry, Geometries.Point).Z, 0))) _
                            AndAlso IsNumber(CDbl_DE(NZ(DirectCast(_Geometry, Geometries.Point).Z, 0))) Then
                        _Hoehe = CInt(NZ(DirectCast(_Geometry, Geometries.Point).Z, 0))
                    End If
            End Select

        End If

        UpdateBBox()

    End Sub

    ''' <summary>
    ''' Keeps the four bounding-box fields in step with _Geometry in its stored WGS84 coordinates. A
    ''' point gives a zero-size box at its x/y, any other shape uses its envelope, and a missing
    ''' geometry gives all zeros.
    ''' </summary>
    Public Sub UpdateBBox()
        If _Geometry Is Nothing Then
            _xMinBBox = 0
            _xMaxBBox = 0
            _yMinBBox = 0
            _yMaxBBox = 0
        Else
            If TypeOf _Geometry Is Geometries.Point Then
                With DirectCast(_Geometry, Geometries.Point)
                    _xMinBBox = .X
                    _xMaxBBox = .X
                    _yMinBBox = .Y
                    _yMaxBBox = .Y
                End With
            Else
                _xMinBBox = _Geometry.Envelope.EnvelopeInternal.MinX
                _xMaxBBox = _Geometry.Envelope.EnvelopeInternal.MaxX
                _yMinBBox = _Geometry.Envelope.EnvelopeInternal.MinY
                _yMaxBBox = _Geometry.Envelope.EnvelopeInternal.MaxY
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delegates the check to Functions.CanBeParent, passing this location's GUID and its current
    ''' parent together with the proposed parent.
    ''' </summary>
    Public Function CanBeParent(ByVal sGUID_Parent_New As String) As Boolean

        Return _App.NetObjects.Functions.CanBeParent(_App, _GUID_Ort, sGUID_Parent_New, _GUID_Parent)

    End Function

#End Region

#Region "DELETE"

    ''' <summary>
    ''' Deletes every child location this location's GUID leads to through GetAllChildOrte, deepest
    ''' first, by calling Delete on each with Force set. Each such call runs DeleteAllChilds again
    ''' for that child.
    ''' </summary>
    Private Sub DeleteAllChilds()

        Dim IsDeleted As Boolean = False

        ' The children come back as one comma-separated string; empty entries and this location's
        ' own GUID are removed before any deletion.
        Dim ChildList As String = _App.NetObjects.Functions.GetAllChildOrte(FormatGUID_Std(_GUID_Ort), _App, True, True)
        Dim ChildArray As List(Of String) = ChildList.Split(CChar(",")).ToList

        ' Iterates backwards so RemoveAt never shifts an entry that has not been visited yet.
        For i = ChildArray.Count - 1 To 0 Step -1
            Dim ChildID As String = ChildArray(i)
            If GUID_Empty(ChildID) Then
                ChildArray.RemoveAt(i)
                Continue For
            Else
                If GUID_Equal(ChildID, _GUID_Ort) Then
                    ChildArray.RemoveAt(i)
                    Continue For
                Else
                    ' ok
                End If
            End If
        Next

        ' keine zu löschenden Kindorte
        If ChildArray.Count = 0 Then Exit Sub

        ' Repeated passes: a child is deleted only when no undeleted row in tblGeometrie names it
        ' as parent. For a chain B to C, C goes in the first pass and B in a later one, once C's
        ' row is no longer undeleted.
        Do

            IsDeleted = False

            For i = ChildArray.Count - 1 To 0 Step -1
                Dim ChildID As String = ChildArray(i)

                If _App.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent=" & FormatGUID(ChildID, _App.Database.OLEDBConnection, ",", True)) > 0 Then
                    Continue For
                Else
                    Dim Ort As New clsOrt(_App, ChildID, False)
                    Ort.Delete("", True)
                    IsDeleted = True
                    ChildArray.RemoveAt(i)
                End If

            Next

            ' Stops when a pass deletes nothing, so children that still have undeleted children
            ' are left in place rather than looping forever.
            If Not IsDeleted Then Exit Sub
            If ChildArray.Count = 0 Then Exit Sub

        Loop While True

    End Sub

    ''' <summary>
    ''' Dieser Datensatz (Ort) wird zur Löschung markiert.
    ''' </summary>
    ''' <param name="Force">Erzwingen! Immer löschen, auch wenn eine Verwendung in der Datenbank für diese Ort GUID festgestellt wurde.</param>
    Public Function Delete(ByVal GUID_Replace As String, ByVal Force As Boolean) As Boolean

        ' Returns False without changes when CanDelete fails, or when there is no replacement,
        ' Force is off and the location is still in use; CanDelete's message is discarded.
        Dim Success As Boolean = False
        ' Fehlermeldung
        Dim Messg As String = ""

        If Not CanDelete(Messg) Then
            Return False
        End If

        ' Löschung nur unter folgenden Bedingungen:
        ' 1) Der Ort (Fundpunkte, Retrapfunde etc.) wird durch einen anderen Ort ersetzt
        ' 2) Es gibt keine Datensätze mehr die auf diesen Ort zeigen (verwaiste Orte können immer gelöscht werden)

        ' prüfen ob der Ort verwendet wird
        If GUID_Empty(GUID_Replace) AndAlso Not Force Then
            ' Without a replacement and without Force, any use of this location blocks the
            ' deletion.
            If UseStatus.Sum > 0 Then Return False
        End If

        ' löschen, d.h. NULL Werte setzen (Basisort etc.)
        If GUID_Empty(GUID_Replace) Then
            ' löschen dieses Ortes
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET GUID_Ort=NULL, Flag_Basisort=0, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, False) & " WHERE GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
            ' Like the tblDaten statement above, this clears the link and base-location flag in
            ' tblTrash and sets a new change date, inside the database's current transaction.
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblTrash SET GUID_Ort=NULL, Flag_Basisort=0, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, False) & " WHERE GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblHerkunft SET GUID_Ort=NULL, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, False) & " WHERE GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
            ' Linked files get a new change date before their mapping rows are deleted in the next
            ' statement; the subquery needs those rows to still exist.
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblFiles SET Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, False) & " WHERE GUID_File IN (SELECT GUID_File FROM tblFilesMapping WHERE GUID_Parent=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
            ' This removes the mapping rows that link files to this location; their rows for
            ' other parents are kept.
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblFilesMapping WHERE GUID_Parent=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
            ' Correction elements of this location are deleted outright, not just unlinked.
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblKorrekturElemente WHERE GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
            ' Children are deleted after this location's own references are cleared.
            DeleteAllChilds()
        Else
            ' Ersetzen
            Application.NetObjects.Functions.ReplaceGUIDOrt(Application, _GUID_Ort, GUID_Replace)
            ' With a replacement, references are moved by ReplaceGUIDOrt and the replacement GUID
            ' is kept in standard format for Store.
            _GUID_Replace = FormatGUID_Std(GUID_Replace)
        End If

        ' - Kommentare, Beringungen etc. (alle Details) deren Ort auf diesen gelöscht zeigt
        ' löschen, d.h. NULL Werte setzen
        ' - Punkte die aus dem Parent-Ort entstanden sind
        ' _GUID_Parent der Kindorte löschen, d.h. NULL Werte setzen
        _App.NetObjects.Functions.DeleteGUIDOrtDetails(_App, _GUID_Ort)

        ' Only a location with no remaining use is flagged deleted and hidden; otherwise Store
        ' saves the other changes and the record stays visible.
        If Me.UseStatus.Sum = 0 Then
            Me.Flag_Deleted = True
            Me.Flag_Visible = False
        End If

        ' Speichern
        Success = Me.Store()

        ' zur Sicherheit alle refreshen
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte)
        ' Each location-based selection list is refreshed in turn, so no list still offers the
        ' deleted location.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringungsorte)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Referenzorte)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Orte)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_ListView)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHTGs)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs)

        ' Tells the location search to reload its data; the method's result is that of Store.
        _App.Tags.SearchOrte_Reload_Data = True

        Return Success

    End Function

#End Region

#Region "OrtRegion MAPPING"

    ''' <summary>
    ''' Changes the dates of this location's own mapping to the given region. A location owned by
    ''' another owner (ID_Owner above 0 and unequal to the user's) is left unchanged without notice.
    ''' </summary>
    Public Sub Mapping_Regionen_Edit_Datum(ByVal GUID_Region As String, ByVal Datum_Start As Date?, ByVal Datum_Ende As Date?)

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Exit Sub

        ' The mapping list is loaded on first use, so edits before any read still act on the
        ' stored mappings.
        If _Mapping_Regionen Is Nothing Then FillMappingRegionen(Nothing)

        For i = 0 To Mapping_Regionen_Count - 1
            Dim MD As clsRegionMappingDaten = Mapping_Regionen_Item(i)
            ' Inherited mappings are skipped, so only regions mapped directly to this location can
            ' be changed or removed.
            If MD.IsInherit Then Continue For
            If GUID_Equal(Mapping_Regionen_Item(i).GUID_Region, GUID_Region) Then
                _Mapping_Regionen.Remove(MD)
                With MD
                    .Datum_Ende = Datum_Ende
                    .Datum_Start = Datum_Start
                End With
                _Mapping_Regionen.Add(MD)
                _HasChangesMappingRegionen = True
                ' Only the first matching mapping is changed.
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes this location's own mapping to the region, under the same owner check and lazy
    ''' loading as the date edit; a region without an own mapping changes nothing.
    ''' </summary>
    Public Sub Mapping_Regionen_Delete(ByVal GUID_Region As String)

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Exit Sub

        If _Mapping_Regionen Is Nothing Then FillMappingRegionen(Nothing)

        For i = 0 To Mapping_Regionen_Count - 1
            Dim MD As clsRegionMappingDaten = Mapping_Regionen_Item(i)
            If MD.IsInherit Then Continue For
            If GUID_Equal(Mapping_Regionen_Item(i).GUID_Region, GUID_Region) Then
                _Mapping_Regionen.Remove(MD)
                _HasChangesMappingRegionen = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds an own mapping to the region unless one already exists; an inherited mapping to the
    ''' same region does not block the new one.
    ''' </summary>
    Public Sub Mapping_Regionen_Add(ByVal GUID_Region As String)

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Exit Sub

        If _Mapping_Regionen Is Nothing Then FillMappingRegionen(Nothing)

        For i = 0 To Mapping_Regionen_Count - 1
            Dim MD As clsRegionMappingDaten = Mapping_Regionen_Item(i)
            If MD.IsInherit Then Continue For
            If GUID_Equal(Mapping_Regionen_Item(i).GUID_Region, GUID_Region) Then
                Exit Sub
            End If
        Next

        ' The region is loaded to copy its validity, start date, type, codes and names into the
        ' new entry; the end date is left empty.
        Dim NewRegion As New clsRegion(_App, GUID_Region)
        Dim NeuerMapDatensatz As New clsRegionMappingDaten(_App)
        With NeuerMapDatensatz
            .IsValid = NewRegion.Flag_Valid
            .Datum_Start = NewRegion.Datum_Start
            .Datum_Ende = Nothing
            .GUID_Region = GUID_Region
            .ID_Regiontyp = NewRegion.ID_Regiontyp
            .Kuerzel = NewRegion.Kuerzel
            .Euring = NewRegion.Euring
            .IsInherit = False
            .Region = NewRegion.Region
            .Region_English = NewRegion.Region_English
            .Region_Spanish = NewRegion.Region_Spanish
            .Region_French = NewRegion.Region_French
            .Region_German = NewRegion.Region_German
        End With
        _Mapping_Regionen.Add(NeuerMapDatensatz)
        _HasChangesMappingRegionen = True

    End Sub

#End Region

#Region "OrtTyp MAPPING"

    ''' <summary>
    ''' Returns False only when the owner check fails; an id already in the list still returns True
    ''' and sets no change flag.
    ''' </summary>
    Public Function Mapping_ID_Ortstyp_Add(ByVal ID_Ortstyp As Integer) As Boolean

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Return False

        If _Mapping_Ortstypen Is Nothing Then FillMappingOrtstypen()
        If Not _Mapping_Ortstypen.Contains(ID_Ortstyp) Then
            _Mapping_Ortstypen.Add(ID_Ortstyp)
            _HasChangesMappingOrtsTypen = True
        End If

        Return True

    End Function


    ''' <summary>
    ''' Looks up the location-type id by name; a name with no match gives 0 and returns False.
    ''' </summary>
    Public Function Mapping_Ortstyp_Add(ByVal Ortstyp As String) As Boolean

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Return False

        Dim ID_Ortstyp As Integer
        Select Case _App.Database.DBMS
            Case eDBMS.eAccess, eDBMS.eSQLServer
                ' For Access and SQL Server both sides are upper-cased, so "Wald" matches "WALD";
                ' other systems use plain LIKE. Quotes are doubled, but LIKE wildcards in the name
                ' still act as patterns.
                ID_Ortstyp = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "UPPER(Ortstyp) LIKE UPPER('" & Replace(Ortstyp, "'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            Case Else
                ID_Ortstyp = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "Ortstyp LIKE '" & Replace(Ortstyp, "'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        End Select

        If ID_Ortstyp = 0 Then
            Return False
        Else
            Return Mapping_ID_Ortstyp_Add(ID_Ortstyp)
        End If

    End Function

    ''' <summary>
    ''' Returns False only when the owner check fails; an id not in the list still returns True and
    ''' sets no change flag.
    ''' </summary>
    Public Function Mapping_ID_Ortstyp_Delete(ByVal ID_Ortstyp As Integer) As Boolean

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Return False

        If _Mapping_Ortstypen Is Nothing Then FillMappingOrtstypen()
        If _Mapping_Ortstypen.Contains(ID_Ortstyp) Then
            _Mapping_Ortstypen.Remove(ID_Ortstyp)
            _HasChangesMappingOrtsTypen = True
        End If

        Return True

    End Function

    ''' <summary>
    ''' Uses the same name lookup as Mapping_Ortstyp_Add, then removes the id through
    ''' Mapping_ID_Ortstyp_Delete; an unknown name returns False.
    ''' </summary>
    Public Function Mapping_Ortstyp_Delete(ByVal Ortstyp As String) As Boolean

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Return False

        Dim ID_Ortstyp As Integer
        Select Case _App.Database.DBMS
            Case eDBMS.eAccess, eDBMS.eSQLServer
                ID_Ortstyp = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "UPPER(Ortstyp) LIKE UPPER('" & Replace(Ortstyp, "'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            Case Else
                ID_Ortstyp = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "Ortstyp LIKE '" & Replace(Ortstyp, "'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        End Select

        If ID_Ortstyp = 0 Then
            Return False
        Else
            Return Mapping_ID_Ortstyp_Delete(ID_Ortstyp)
        End If

    End Function

#End Region

End Class
