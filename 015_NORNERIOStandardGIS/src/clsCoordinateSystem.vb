' Describes one coordinate reference system by its EPSG code and fills the other forms from
' clsCoordinateSystems lookups: PROJ.4 string, ESRI string, DotSpatial ProjectionInfo, name and
' two extents. The constructors, the EPSG setter and the From... functions resolve their input to
' an EPSG code and pass it to FillData. FillData clears every field and then rebuilds them all
' together. The clsCoordinateSystems and clsProjection helpers are created on first use. The
' bounds checks that take a PROJ.4 string first project the point toward WGS84 with clsProjection,
' and .prj files are read and written as ESRI strings.
Imports DotSpatial.Projections
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports System.IO


Partial Public Class clsCoordinateSystem

    Private _PROJ4 As String = ""           'Projektion, die dieses System beschreibt
    Private _ESRIString As String = ""      'Projektion, die dieses System beschreibt
    Private _EPSG As Integer = 0            'EPSG-System (sofern bekannt)
    Private _Extent As Extent = Nothing          'Bounds = xLeft, yBottom, xRight, yTop im eigenen Referenzsystem
    Private _ExtentExtended As Extent = Nothing 'Bounds = xLeft, yBottom, xRight, yTop im eigenen Referenzsystem
    Private _Name As String = ""
    Private _ProjInfo As ProjectionInfo = Nothing
    Private _CoordSystems As clsCoordinateSystems = Nothing
    Private _Proj As clsProjection = Nothing
    ''' <summary>
    ''' Creates the projection helper on first access, so a system that never runs a bounds check
    ''' never builds one.
    ''' </summary>
    Private ReadOnly Property Proj As clsProjection
        Get
            If (_Proj Is Nothing) Then _Proj = New clsProjection
            Return _Proj
        End Get
    End Property
    Private ReadOnly Property CoordSystems As clsCoordinateSystems
        Get
            If (_CoordSystems Is Nothing) Then _CoordSystems = New clsCoordinateSystems
            Return _CoordSystems
        End Get
    End Property
    ''' <summary>
    ''' FillData uses this to widen the extended extent on both axes.
    ''' </summary>
    Private Const _ExpandDegrees As Integer = 5

    ''' <summary>
    ''' This is a default property, so obj(proj4) compares systems. A matching EPSG code returns
    ''' True at once; otherwise the two ProjectionInfo definitions are compared through IsEqualData.
    ''' A null, empty or whitespace string, or an unfilled object, gives False.
    ''' </summary>
    Default Public ReadOnly Property IsEqual(PROJ4 As String) As Boolean
        Get
            If (_ProjInfo Is Nothing) Then
                Return False
            ElseIf (PROJ4 Is Nothing) Then
                Return False
            ElseIf (PROJ4.Trim = "") Then
                Return False
            Else
                Dim check As Integer = CoordSystems.GetEPSGFromProj4String(PROJ4)
                If (check = EPSG) Then
                    Return True
                Else
                    Dim checkProjInfo As ProjectionInfo = CoordSystems.GetProjectionInfo(PROJ4)
                    Return (CoordSystems.IsEqualData(_ProjInfo, checkProjInfo))
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' A code of 0 or an unfilled object gives False, and an identical code gives True without a
    ''' lookup. Any other code is compared by its projection data, so two different codes describing
    ''' the same projection can still match.
    ''' </summary>
    Default Public ReadOnly Property IsEqual(EPSG As Integer) As Boolean
        Get
            If (_ProjInfo Is Nothing) Then
                Return False
            ElseIf (EPSG = 0) Then
                Return False
            ElseIf (EPSG = Me.EPSG) Then
                Return True
            Else
                Dim checkProjInfo As ProjectionInfo = CoordSystems.GetProjectionInfo(EPSG)
                Return (CoordSystems.IsEqualData(_ProjInfo, checkProjInfo))
            End If
        End Get
    End Property
    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property
    Public ReadOnly Property Bounds As Extent
        Get
            Return _Extent
        End Get
    End Property
    Public ReadOnly Property BoundsExtended As Extent
        Get
            Return _ExtentExtended
        End Get
    End Property
    ''' <summary>
    ''' A code that FromEPSG rejects empties the whole object; the previous system is not kept.
    ''' </summary>
    Public Property EPSG As Integer
        Get
            Return _EPSG
        End Get
        Set(value As Integer)
            If Not FromEPSG(value) Then ClearAll()
        End Set
    End Property
    Public ReadOnly Property ESRIString As String
        Get
            Return _ESRIString
        End Get
    End Property
    ''' <summary>
    ''' With no EPSG code set, decimals are assumed.
    ''' </summary>
    Public ReadOnly Property HasDecimals As Boolean
        Get
            If (_EPSG > 0) Then
                Return CoordSystems.HasDecimals(_EPSG)
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' With no EPSG code set, a metric system is assumed.
    ''' </summary>
    Public ReadOnly Property IsMetrisch As Boolean
        Get
            If (_EPSG > 0) Then
                Return CoordSystems.IsMetrisch(_EPSG)
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Axis labels come only from the EPSG catalogue and are empty when no code is set.
    ''' </summary>
    Public ReadOnly Property LabelX As String
        Get
            If (_EPSG > 0) Then
                Return CoordSystems.GetLabelX(_EPSG)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property LabelY As String
        Get
            If (_EPSG > 0) Then
                Return CoordSystems.GetLabelY(_EPSG)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property PROJ4String As String
        Get
            Return _PROJ4
        End Get
    End Property
    Public ReadOnly Property ProjInfo As ProjectionInfo
        Get
            Return _ProjInfo
        End Get
    End Property
    ''' <summary>
    ''' Only codes known to clsCoordinateSystems are accepted. On False the current state stays
    ''' unchanged, unlike the EPSG setter, which clears it.
    ''' </summary>
    Public Function FromEPSG(EPSG As Integer) As Boolean
        If (CoordSystems.IsKnownSystem(EPSG) = False) Then
            Return False
        Else
            FillData(EPSG)
            Return True
        End If
    End Function
    ''' <summary>
    ''' An empty string skips the lookup and fails. A lookup result of 0 also fails, and any other
    ''' code still has to pass the known-system check in FromEPSG.
    ''' </summary>
    Public Function FromESRIString(ESRIString As String) As Boolean
        Dim check As Integer = 0
        If (ESRIString <> "") Then
            check = CoordSystems.GetEPSGFromESRIString(ESRIString)
        End If
        If (check = 0) Then
            Return False
        Else
            Return FromEPSG(check)
        End If
    End Function
    ''' <summary>
    ''' The string is reduced to an EPSG code, so only systems in the catalogue can be loaded this
    ''' way.
    ''' </summary>
    Public Function FromPROJ4String(Proj4String As String) As Boolean
        Dim check As Integer = CoordSystems.GetEPSGFromProj4String(Proj4String)
        If (CoordSystems.IsKnownSystem(check) = False) Then
            Return False
        Else
            FillData(check)
            Return True
        End If
    End Function
    ''' <summary>
    ''' The ProjectionInfo is used only to find an EPSG code; the stored ProjInfo comes from the
    ''' catalogue, not from this argument.
    ''' </summary>
    Public Function FromProjectionInfo(ProjInfo As ProjectionInfo) As Boolean
        Dim check As Integer = CoordSystems.GetEPSGFromProjectionInfo(ProjInfo)
        If (CoordSystems.IsKnownSystem(check) = False) Then
            Return False
        Else
            FillData(check)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Any other extension is swapped for .prj, so roads.shp is read as roads.prj, and a path with
    ''' no extension gets .prj added. A blank path or a missing file gives False.
    ''' </summary>
    Public Function FromESRIPRJFile(sPath As String) As Boolean
        If (sPath.Trim = "") Then
            Return False
        Else
            Dim ESRIString As String
            Dim ext As String = Path.GetExtension(sPath)

            If (ext.ToLower <> ".prj") Then sPath = Path.ChangeExtension(sPath, ".prj")
            If (Not File.Exists(sPath)) Then Return False

            Dim sr As StreamReader = New StreamReader(sPath)
            ESRIString = sr.ReadToEnd()
            sr.Close()
            sr.Dispose()
            sr = Nothing

            Return FromESRIString(ESRIString)
        End If
    End Function
    ''' <summary>
    ''' Returns the object to its empty state; with EPSG 0 the getters fall back to True for
    ''' HasDecimals and IsMetrisch and to empty labels.
    ''' </summary>
    Private Sub ClearAll()
        _PROJ4 = ""
        _ESRIString = ""
        _EPSG = 0
        _Name = ""

        _Extent = Nothing
        _ExtentExtended = Nothing
        _ProjInfo = Nothing
    End Sub

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Enum values above 0 go straight to FillData, without the IsKnownSystem check the other
    ''' constructors make.
    ''' </summary>
    Public Sub New(KnownSystem As clsCoordinateSystems.eKnownEPSGSystems)
        If (KnownSystem > 0) Then FillData(KnownSystem)
    End Sub
    ''' <summary>
    ''' An unknown code leaves the object empty, as New() does.
    ''' </summary>
    Public Sub New(EPSG As Integer)
        If (CoordSystems.IsKnownSystem(EPSG)) Then FillData(EPSG)
    End Sub
    Public Sub New(PROJ4 As String)
        Dim check As Integer = CoordSystems.GetEPSGFromProj4String(PROJ4)
        If (CoordSystems.IsKnownSystem(check)) Then FillData(check)
    End Sub
    Public Sub New(ProjInfo As ProjectionInfo)
        Dim check As Integer = CoordSystems.GetEPSGFromProjectionInfo(ProjInfo)
        If (CoordSystems.IsKnownSystem(check)) Then FillData(check)
    End Sub
    ''' <summary>
    ''' Copies the four extent edges into the ByRef arguments. When there are no bounds it returns
    ''' False and leaves the arguments as they were passed.
    ''' </summary>
    Public Function Bounds_Ex(ByRef xLeft As Double, ByRef yBottom As Double, ByRef xRight As Double, ByRef yTop As Double) As Boolean
        Dim b As Extent = Bounds
        If (b IsNot Nothing) Then
            xLeft = b.MinX
            yBottom = b.MinY
            xRight = b.MaxX
            yTop = b.MaxY
            Return True
        Else
            Return False
        End If
    End Function
    Public Function BoundsExtended_Ex(ByRef xLeft As Double, ByRef yBottom As Double, ByRef xRight As Double, ByRef yTop As Double) As Boolean
        Dim b As Extent = BoundsExtended
        If (b IsNot Nothing) Then
            xLeft = b.MinX
            yBottom = b.MinY
            xRight = b.MaxX
            yTop = b.MaxY
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rebuilds every field from the code. ClearAll runs first so that nothing from an earlier
    ''' system survives, and a code of 0 leaves the object empty.
    ''' </summary>
    Private Sub FillData(EPSG As Integer)
        ClearAll()
        If (EPSG = 0) Then Exit Sub
        If (_EPSG = EPSG) Then Exit Sub
        _EPSG = EPSG
        _PROJ4 = CoordSystems.GetProj4String(_EPSG)
        _Extent = CoordSystems.GetBounds(_EPSG)
        _ExtentExtended = CoordSystems.GetBounds(_EPSG)
        ' ExpandBy moves MinX and MinY down and MaxX and MaxY up by the given amounts. For
        ' example, with _ExpandDegrees at 5, x from 5 to 15 becomes 0 to 20.
        _ExtentExtended.ExpandBy(_ExpandDegrees, _ExpandDegrees)
        _ProjInfo = CoordSystems.GetProjectionInfo(_EPSG)
        _ESRIString = CoordSystems.GetESRIString(_EPSG)
        _Name = CoordSystems.GetName(_EPSG)
        ' A missing or empty name falls back to a fixed placeholder, so Name is never empty after
        ' a fill.
        If (_Name Is Nothing) Then _Name = "unbekanntes Referenzsystem"
        If (_Name = "") Then _Name = "unbekanntes Referenzsystem"
        ' When the catalogue has no ESRI string, one is generated from the ProjectionInfo.
        If (_ESRIString Is Nothing) Then _ESRIString = _ProjInfo.ToEsriString
        If (_ESRIString = "") Then _ESRIString = _ProjInfo.ToEsriString
    End Sub
    ''' <summary>
    ''' Returns False when no ESRI string is held, as on an empty object. Otherwise it forces the
    ''' .prj extension as FromESRIPRJFile does, deletes any existing file and writes the ESRI string
    ''' as the file's whole content.
    ''' </summary>
    Public Function WritePRJFile(sPath As String) As Boolean
        If (_ESRIString.Trim = "") Then
            Return False
        Else
            Dim ext As String = Path.GetExtension(sPath)
            If (ext.ToLower <> ".prj") Then sPath = Path.ChangeExtension(sPath, ".prj")
            If (File.Exists(sPath)) Then File.Delete(sPath)

            Dim sw As New StreamWriter(sPath)
            sw.Write(_ESRIString)
            sw.Close()
            sw.Dispose()
            sw = Nothing
            GC.Collect()
            Return True
        End If
    End Function

    Public Function IsInBounds(X As Double, Y As Double, PROJ4 As String) As Boolean
        Return IsInBounds(New Coordinate(X, Y), PROJ4)
    End Function
    ''' <summary>
    ''' A source code of 4326 is taken as WGS84 already and is not projected. Any other PROJ.4
    ''' source goes through clsProjection to the WGS84 string, and a failed projection gives False
    ''' before the bounds are checked.
    ''' </summary>
    Public Function IsInBounds(Coordinate As Coordinate, PROJ4 As String) As Boolean
        Dim checkEPSG As Integer = CoordSystems.GetEPSGFromProj4String(PROJ4)
        If (checkEPSG <> 4326) Then
            If (Proj.ProjectPoint(Coordinate, PROJ4, clsCoordinateSystems.Proj4_WGS84) = False) Then Return False
        End If
        If (Bounds Is Nothing) Then Return False
        Return Bounds.Contains(Coordinate)

    End Function

    Public Function IsInBoundsExtended(X As Double, Y As Double, PROJ4 As String) As Boolean
        Return IsInBoundsExtended(New Coordinate(X, Y), PROJ4)
    End Function
    Public Function IsInBoundsExtendedWGS84(xWGS84 As Double, yWGS84 As Double) As Boolean
        Return IsInBoundsExtendedWGS84(New Coordinate(xWGS84, yWGS84))
    End Function
    ''' <summary>
    ''' Takes the coordinate as WGS84 already and only tests it against the widened extent; False
    ''' when no system is loaded.
    ''' </summary>
    Public Function IsInBoundsExtendedWGS84(Coordinate As Coordinate) As Boolean
        If (BoundsExtended Is Nothing) Then Return False
        Return BoundsExtended.Contains(Coordinate)
    End Function
    ''' <summary>
    ''' Follows the same flow as IsInBounds but tests the widened extent, so points up to
    ''' _ExpandDegrees outside Bounds can still pass.
    ''' </summary>
    Public Function IsInBoundsExtended(Coordinate As Coordinate, PROJ4 As String) As Boolean
        Dim checkEPSG As Integer = CoordSystems.GetEPSGFromProj4String(PROJ4)


        If (checkEPSG <> 4326) Then
            If (Proj.ProjectPoint(Coordinate, PROJ4, clsCoordinateSystems.Proj4_WGS84) = False) Then Return False
        End If


        If (BoundsExtended Is Nothing) Then Return False
        Return BoundsExtended.Contains(Coordinate)
    End Function
End Class
