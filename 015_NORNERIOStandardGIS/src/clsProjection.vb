' Converts coordinates, coordinate arrays, DotSpatial feature sets and NetTopologySuite geometries
' between reference systems given as EPSG codes, Proj4 text or DotSpatial ProjectionInfo objects.
' The many overloads funnel into three ProjectionInfo-based workers: ProjectPoint for single
' points, ProjectPoints for arrays and ProjectFeatureSet for feature sets, with ProjectGeometry
' feeding one of the latter two. Each worker first consults a fixed table of code pairs that are
' sent in two legs through an intermediate system (31468 or 4326). For points it also handles 3857
' with closed-form Web Mercator formulas. Only then does it hand the pair to
' DotSpatial.Projections. Every public method reports success or refusal as a Boolean and writes
' results back through ByRef arguments, while the lazily created CoordSystems helper supplies EPSG
' lookups, known-system checks and the rule whether a target keeps decimals.
Imports System.Math
Imports NetTopologySuite.Geometries

''' <summary>
''' Funktionale Klasse zur Projezierung von Koordinaten und Geometrien von einem Bezugsystem in ein anderes
''' </summary>
''' <remarks></remarks>
Public Class clsProjection

    ''' <summary>
    ''' Backing field for Factory; the clsGeometryFactory is created on the first read of Factory
    ''' and then reused by every later ProjectGeometry call on this instance, which rebuilds its
    ''' result through it.
    ''' </summary>
    Private _Factory As clsGeometryFactory = Nothing
    Private ReadOnly Property Factory() As NetTopologySuite.Geometries.GeometryFactory
        Get
            If _Factory Is Nothing Then
                _Factory = New clsGeometryFactory
            End If

            Return _Factory.Factory
        End Get
    End Property

    ''' <summary>
    ''' Backing field for CoordSystems, created on first use and then shared by all methods of this
    ''' instance for EPSG lookups, known-system checks and decimal rules, so a clsProjection needs
    ''' no explicit initialisation before its first call.
    ''' </summary>
    Private _CoordSystems As clsCoordinateSystems = Nothing
    Private ReadOnly Property CoordSystems() As clsCoordinateSystems
        Get
            If _CoordSystems Is Nothing Then
                _CoordSystems = New clsCoordinateSystems
            End If

            Return _CoordSystems
        End Get

    End Property

    ''' <summary>
    ''' Setzt die Koordinate von Web Mercator (EPSG 3857 ) nach WGS84 (EPSG 4326) um.
    ''' </summary>
    ''' <param name="Coordinate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WebMercatorToGeographic(ByRef Coordinate As Coordinate) As Boolean
        Dim dX As Double = Coordinate.X
        Dim dY As Double = Coordinate.Y

        ' Accepts only eastings within half the Earth's circumference, π × 6378137 ≈ 20037508.34
        ' m. Y is not range-checked here, and on rejection the coordinate is left untouched.
        If dX < -20037508.3427892 OrElse dX > 20037508.3427892 Then Return False

        ' Dividing by the WGS84 semi-major axis 6378137 m gives the longitude in radians, and
        ' multiplying by 180/π (57.2957…) turns it into degrees. Example: dX = 1113194.9 gives
        ' about 0.17453 rad, i.e. 10°.
        Dim num As Double = dX / 6378137.0
        Dim num2 As Double = num * 57.29577951308232
        ' Counts how many full 360° turns lie past the −180° boundary. For accepted dX the
        ' longitude lies within ±180, so this is 0, except that a longitude of exactly 180 gives 1
        ' and the next line wraps it to −180.
        Dim num3 As Double = Math.Floor((num2 + 180.0) / 360.0)

        Dim result_X As Double = num2 - (num3 * 360.0)
        ' Inverse Mercator latitude in radians, φ = π/2 − 2·atan(exp(−y/R)). Example: dY = 0 gives
        ' atan(1) = π/4 and so φ = 0; a large positive dY drives exp toward 0 and φ toward π/2, so
        ' any finite Y yields a latitude strictly inside ±90°.
        Dim num4 As Double = 1.5707963267948966 - (2.0 * Math.Atan(Math.Exp((-1.0 * dY) / 6378137.0)))

        ' The ByRef Coordinate is changed in place, so the caller's object now holds the longitude
        ' in X and the latitude in Y, both in degrees.
        Coordinate.X = result_X
        Coordinate.Y = num4 * 57.29577951308232

        Return True
    End Function

    ''' <summary>
    ''' Setzt die Koordinaten von WGS84 (EPSG 4326) nach Web Mercator (EPSG 3857) um
    ''' </summary>
    ''' <param name="Coordinate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GeographicToWebMercator(ByRef Coordinate As Coordinate) As Boolean

        Dim dX As Double = Coordinate.X
        Dim dY As Double = Coordinate.Y

        ' Rejects input outside longitude −180…180 and latitude −90…90 before the coordinate is
        ' changed; the bounds themselves are accepted.
        If dY < -90.0 Or dY > 90.0 Or dX < -180.0 Or dX > 180.0 Then Return False

        ' The poles are moved to ±89.9999° because at exactly ±90° sin(φ) = ±1, and the logarithm
        ' below would then divide by zero or take log(0), giving an infinite northing.
        If dY = -90.0 Then dY = -89.9999
        If dY = 90.0 Then dY = 89.9999

        Dim num As Double = dY * 0.017453292519943295
        Dim result_X As Double = 6378137.0 * num

        Dim num2 As Double = dX * 0.017453292519943295

        ' Easting X = R·λ with λ in radians: 180° gives π × 6378137 ≈ 20037508.34 m, and 10° gives
        ' about 1113194.9 m.
        num = dX * 0.017453292519943295
        result_X = 6378137.0 * num
        num2 = dY * 0.017453292519943295
        Coordinate.X = result_X
        ' 3189068.5 is R/2, so Y = R/2 · ln((1+sin φ)/(1−sin φ)), the Mercator northing. Example:
        ' latitude 0 gives ln(1) = 0, while latitude 89.9999 gives a large but finite value.
        Coordinate.Y = 3189068.5 * Math.Log((1.0 + Math.Sin(num2)) / (1.0 - Math.Sin(num2)))

        Return True
    End Function

    ''' <summary>
    ''' Wandelt eine Koordinate aus Gauß-Krüger (eine Zone) in Gauß-Krüger (eine Zone) um.
    ''' Es wird die Zone der Eingangskoordinate ermittelt und in das Zielsystem umgerechnet.
    ''' </summary>
    ''' <param name="Coordinate">Ein Koordinate System mit GK-Koordinaten</param>
    ''' <param name="TargetSystem">Das System (EPSG-Code), nach welchem projeziert werden soll (z.B. DHDN/2, ETRS89_4 etc.)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPointGKToEPSG(ByRef Coordinate As NetTopologySuite.Geometries.Coordinate, ByVal TargetSystem As clsCoordinateSystems.eKnownEPSGSystems) As Boolean
        ' Coordinate.X and Coordinate.Y are passed ByRef, so a successful conversion writes the
        ' target values back into the same Coordinate; on failure they keep their input values.
        Return ProjectPointGKToEPSG(Coordinate.X, Coordinate.Y, TargetSystem)
    End Function

    ''' <summary>
    ''' Wandelt eine Koordinate aus Gauß-Krüger (eine Zone) in Gauß-Krüger (eine Zone) um.
    ''' Es wird die Zone der Eingangskoordinate ermittelt und in das Zielsystem umgerechnet.
    ''' </summary>
    ''' <param name="Rechtswert">Der Rechtswert der GK-Koordinate</param>
    ''' <param name="Hochwert">Der Hochwert der GK-Koordinate</param>
    ''' <param name="TargetSystem">Das System (EPSG-Code), nach welchem projeziert werden soll (z.B. DHDN/2, ETRS89_4 etc.)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPointGKToEPSG(ByRef Rechtswert As Double, ByRef Hochwert As Double, ByVal TargetSystem As clsCoordinateSystems.eKnownEPSGSystems) As Boolean
        ' Refuses target systems that CoordSystems does not list, before any zone lookup or
        ' projection work.
        If CoordSystems.IsKnownSystem(TargetSystem) = False Then Return False

        'Bereich der GK-Zone ermitteln
        Dim oGK As DotSpatial.Projections.ProjectionInfo

        ' The source zone is chosen from the leading digit of the easting (Rechtswert): 2, 3, 4
        ' and 5 million map to 31466 through 31469. Example: 3512345.6 lies between 3000000 and
        ' 4000000 and selects 31467. The bounds are exclusive, so exactly 3000000, or anything
        ' outside 2 to 6 million, returns False with the inputs unchanged.
        If Rechtswert > 2000000 AndAlso Rechtswert < 3000000 Then
            oGK = CoordSystems.GetProjectionInfo(31466)
        ElseIf Rechtswert > 3000000 AndAlso Rechtswert < 4000000 Then
            oGK = CoordSystems.GetProjectionInfo(31467)
        ElseIf Rechtswert > 4000000 AndAlso Rechtswert < 5000000 Then
            oGK = CoordSystems.GetProjectionInfo(31468)
        ElseIf Rechtswert > 5000000 AndAlso Rechtswert < 6000000 Then
            oGK = CoordSystems.GetProjectionInfo(31469)
        Else
            Return False
        End If

        ' If GetProjectionInfo yields Nothing for the target, the ProjectPoint call below returns
        ' False.
        Dim oEPSGTarget As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(TargetSystem)

        ' Works on local copies, so the ByRef inputs are only overwritten once the whole
        ' conversion has succeeded.
        Dim X As Double = Rechtswert
        Dim Y As Double = Hochwert
        If ProjectPoint(X, Y, oGK, oEPSGTarget) = False Then Return False

        ' ProjectPoint has already rounded according to the ProjectionInfo rule. This check
        ' repeats the decision for the enum value, so targets without decimals end up as whole
        ' numbers, e.g. 5432109.6 becomes 5432110.
        If CoordSystems.HasDecimals(TargetSystem) = False Then
            X = Math.Round(X, 0)
            Y = Math.Round(Y, 0)
        End If

        Rechtswert = X
        Hochwert = Y
        Return True
    End Function

    ''' <summary>
    ''' Wandelt eine Koordinate aus Gauß-Krüger (eine Zone) in WGS84 um (EPSG-Code: 4326)
    ''' </summary>
    ''' <param name="Coordinate">Ein PointInfo(X,Y) mit GK-Koordinaten</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPointGKToWGS84(ByRef Coordinate As NetTopologySuite.Geometries.Coordinate) As Boolean
        ' Delegates with the coordinate's X and Y as ByRef arguments, so a successful conversion
        ' leaves the geographic result in the same Coordinate object.
        Return ProjectPointGKToWGS84(Coordinate.X, Coordinate.Y)
    End Function

    ''' <summary>
    ''' Wandelt eine Koordinate aus Gauß-Krüger (eine Zone) in WGS84 um (EPSG-Code: 4326)
    ''' </summary>
    ''' <param name="Rechtswert">Ein PointInfo(X,Y) mit GK-Koordinaten</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPointGKToWGS84(ByRef Rechtswert As Double, ByRef Hochwert As Double) As Boolean
        'Bereich der GK-Zone ermitteln
        Dim oGK As DotSpatial.Projections.ProjectionInfo

        ' Same zone selection as in ProjectPointGKToEPSG: the million digit of the easting picks
        ' 31466 through 31469, and values outside the open ranges between 2 and 6 million are
        ' refused.
        If Rechtswert > 2000000 AndAlso Rechtswert < 3000000 Then
            oGK = CoordSystems.GetProjectionInfo(31466)
        ElseIf Rechtswert > 3000000 AndAlso Rechtswert < 4000000 Then
            oGK = CoordSystems.GetProjectionInfo(31467)
        ElseIf Rechtswert > 4000000 AndAlso Rechtswert < 5000000 Then
            oGK = CoordSystems.GetProjectionInfo(31468)
        ElseIf Rechtswert > 5000000 AndAlso Rechtswert < 6000000 Then
            oGK = CoordSystems.GetProjectionInfo(31469)
        Else
            Return False
        End If

        ' The target is fixed to 4326; apart from what ProjectPoint decides for that target, no
        ' rounding is applied.
        Dim oWGS84 As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(4326)

        Dim X As Double = Rechtswert
        Dim Y As Double = Hochwert
        ' Neither the GK zone codes nor 4326 as a target of these sources have a special route in
        ' ProjectPointEx, so this pair reaches DotSpatial directly.
        If ProjectPoint(X, Y, oGK, oWGS84) = False Then Return False

        Rechtswert = X
        Hochwert = Y

        Return True
    End Function

    ''' <summary>
    ''' Rechnet eine Koordinate (WGS84 - EPSG-4326) nach Gauß-Krüger Streifen um.
    ''' </summary>
    ''' <param name="Coordinate">Ein PointInfo(X,Y) mit Gradzahlen WGS84</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPointWGS84ToGK(ByRef Coordinate As NetTopologySuite.Geometries.Coordinate) As Boolean
        ' Converts the coordinate in place. The target zone is derived from X, so X must hold the
        ' longitude in degrees.
        Return ProjectPointWGS84ToGK(Coordinate.X, Coordinate.Y)
    End Function

    ''' <summary>
    ''' Rechnet eine Koordinate (WGS84 - EPSG-4326) nach ETRS89/LAEA (EPSG 3035) um.
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="Y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPointWGS84ToLAEA(ByRef X As Double, ByRef Y As Double) As Boolean
        Dim oEPSGSource As DotSpatial.Projections.ProjectionInfo
        Dim oLAEA As DotSpatial.Projections.ProjectionInfo

        ' Local copies keep X and Y unchanged when the projection fails.
        Dim oX As Double = X
        Dim oY As Double = Y

        'Quellsystem definieren
        oEPSGSource = CoordSystems.GetProjectionInfo(4326)

        oLAEA = CoordSystems.GetProjectionInfo(3035)

        ' ProjectPointEx has no route from 4326 to 3035, so DotSpatial performs the
        ' transformation. The result keeps decimals or is rounded according to
        ' CoordSystems.HasDecimals for 3035.
        If ProjectPoint(oX, oY, oEPSGSource, oLAEA) = False Then Return False

        X = oX
        Y = oY

        Return True
    End Function

    ''' <summary>
    ''' Rechnet eine Koordinate (WGS84 - EPSG-4326) nach Gauß-Krüger Streifen um.
    ''' Je nach Laengengrad wird in den jeweiligen Streifen umgewandelt.
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="Y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPointWGS84ToGK(ByRef X As Double, ByRef Y As Double) As Boolean
        'Zielsystem für GK Streifen bestimmen
        Dim oGKELT As DotSpatial.Projections.ProjectionInfo
        ' Zone = longitude / 3, rounded, consistent with 3°-wide strips centred on multiples of
        ' 3°. Example: X = 9.7 gives 3.23, which rounds to 3 and selects 31467. Math.Round rounds
        ' exact halves to even, so a longitude of 7.5 gives 2.5 → 2, while 10.5 gives 3.5 → 4.
        Dim dZone As Double = Math.Round((X / 3), 0)
        ' Only zones 2 to 5, i.e. longitudes from roughly 4.5° to 16.5°, are accepted; anything
        ' else returns False with X and Y unchanged.
        If dZone = 2 Then
            oGKELT = CoordSystems.GetProjectionInfo(31466)
        ElseIf dZone = 3 Then
            oGKELT = CoordSystems.GetProjectionInfo(31467)
        ElseIf dZone = 4 Then
            oGKELT = CoordSystems.GetProjectionInfo(31468)
        ElseIf dZone = 5 Then
            oGKELT = CoordSystems.GetProjectionInfo(31469)
        Else
            Return False
        End If

        'Quellsystem definieren
        Dim oEPSGSource As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(4326)

        Dim oX As Double = X
        Dim oY As Double = Y

        ' Pairs of 4326 with a GK zone code have no special route in ProjectPointEx, so DotSpatial
        ' projects directly.
        If ProjectPoint(oX, oY, oEPSGSource, oGKELT) = False Then Return False

        ' Easting and northing are always rounded to whole units here, independent of the
        ' HasDecimals rule applied inside ProjectPoint.
        X = Math.Round(oX, 0)
        Y = Math.Round(oY, 0)

        Return True
    End Function

    ''' <summary>
    ''' Core single-point worker that every other point overload ends in. After the Nothing checks,
    ''' it lets ProjectPointEx try its fixed routes first. Only if that returns False is the point
    ''' reprojected by DotSpatial as a one-element interleaved array. x and y change only on
    ''' success, and when ProjectPointEx sees equal source and target codes, it returns True and
    ''' they come back untouched and unrounded.
    ''' </summary>
    Public Function ProjectPoint(ByRef x As Double, ByRef y As Double, ProjectionInfoSource As DotSpatial.Projections.ProjectionInfo, ProjectionInfoTarget As DotSpatial.Projections.ProjectionInfo) As Boolean
        ' arrXY holds the point as [x, y], the interleaved layout that ReprojectPoints works on.
        ' arrVertices wraps the same array object, so reading through it sees the reprojected
        ' values.
        Dim arrXY() As Double = {x, y}
        Dim arrVertices()() As Double = {arrXY}

        ' A missing source or target ProjectionInfo is reported as failure before anything else
        ' runs.
        If ProjectionInfoSource Is Nothing Then
            Return False
        End If
        If ProjectionInfoTarget Is Nothing Then
            Return False
        End If

        'Check erst einmal auf bekannte Standards
        If ProjectPointEx(x, y, ProjectionInfoSource, ProjectionInfoTarget) = True Then Return True

        'Projezieren
        DotSpatial.Projections.Reproject.ReprojectPoints(arrXY, New Double(0) {}, ProjectionInfoSource, ProjectionInfoTarget, 0, 1)

        ' The comparison is true only for NaN, so a reprojection that produced NaN in either
        ' coordinate aborts and leaves x and y unchanged.
        If arrXY(0) <> arrXY(0) OrElse arrXY(1) <> arrXY(1) Then
            Return False
        End If

        ' Targets that CoordSystems flags as having no decimals get both values rounded to whole
        ' numbers, e.g. 3512345.67 becomes 3512346. Math.Round sends exact halves to the even
        ' neighbour.
        If CoordSystems.HasDecimals(ProjectionInfoTarget) = True Then
            x = arrVertices(0)(0)
            y = arrVertices(0)(1)
        Else
            x = Math.Round(arrVertices(0)(0), 0)
            y = Math.Round(arrVertices(0)(1), 0)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Handles pairs that ProjectPoint should not hand straight to DotSpatial. It returns True when
    ''' it has produced the result itself, or when both codes are equal, and False when it has no
    ''' route, so the caller falls back to DotSpatial. Each leg re-enters ProjectPoint and therefore
    ''' this method, so a new route must not have a leg that leads back to the same pair. x and y
    ''' are written only after every leg succeeds.
    ''' </summary>
    Private Function ProjectPointEx(ByRef x As Double, ByRef y As Double, ProjectionInfoSource As DotSpatial.Projections.ProjectionInfo, ProjectionInfoTarget As DotSpatial.Projections.ProjectionInfo) As Boolean
        Dim dblX As Double = x
        Dim dblY As Double = y

        If ProjectionInfoSource Is Nothing Then
            Return False
        End If
        If ProjectionInfoTarget Is Nothing Then
            Return False
        End If

        ' A ProjectionInfo without an authority code gets one looked up from its definition. The
        ' code is stored on the passed object, so the caller's ProjectionInfo keeps it after this
        ' call.
        If ProjectionInfoSource.AuthorityCode = 0 Then
            ProjectionInfoSource.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoSource)
        End If
        If ProjectionInfoTarget.AuthorityCode = 0 Then
            ProjectionInfoTarget.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoTarget)
        End If

        'siehe auch Funktion:  ProjectFeatureSet
        If ProjectionInfoSource.AuthorityCode = 0 OrElse ProjectionInfoTarget.AuthorityCode = 0 Then
            ' If no code can be found for either side, no route by code is possible, and False
            ' sends the caller to DotSpatial.
            Return False
        End If

        ' Identical codes count as done: True is returned without touching x or y, so ProjectPoint
        ' skips both DotSpatial and its own rounding.
        If ProjectionInfoSource.AuthorityCode = ProjectionInfoTarget.AuthorityCode Then Return True

        ' Web Mercator source: the point is unprojected with the closed-form inverse, and the
        ' resulting degrees are projected from 4326 to the target through the Integer overload,
        ' which may take its own route. Example: 3857 → 4258 becomes 3857 → 4326 by formula, then
        ' 4326 → 31468 → 4258.
        Select Case ProjectionInfoSource.AuthorityCode
            Case 3857
                Dim oCoordinate As New Coordinate(dblX, dblY)
                If WebMercatorToGeographic(oCoordinate) = False Then Return False
                dblX = oCoordinate.X
                dblY = oCoordinate.Y
                If ProjectPoint(dblX, dblY, 4326, ProjectionInfoTarget.AuthorityCode) = False Then Return False
                x = dblX
                y = dblY
                Return True
        End Select

        ' Web Mercator target: the order is reversed. The point is first brought to 4326 by
        ' whatever route ProjectPoint chooses, then the forward formula is applied. A geographic
        ' result outside ±180/±90 makes GeographicToWebMercator refuse, and the whole call returns
        ' False.
        Select Case ProjectionInfoTarget.AuthorityCode
            Case 3857
                If ProjectPoint(dblX, dblY, ProjectionInfoSource.AuthorityCode, 4326) = False Then Return False
                Dim oCoordinate As New Coordinate(dblX, dblY)
                If GeographicToWebMercator(oCoordinate) = False Then Return False
                dblX = oCoordinate.X
                dblY = oCoordinate.Y
                x = dblX
                y = dblY
                Return True
        End Select

        ' Remaining routes by source code. If the target code is not listed for a source, the
        ' inner Select falls through, and the method ends with False, leaving the pair to
        ' DotSpatial.
        Select Case ProjectionInfoSource.AuthorityCode
            Case 4258
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4326
                        ' 4258 to 4326, 4178 or 4314 passes through 31468 as a common
                        ' intermediate. Each leg is done by DotSpatial, since neither 4258 → 31468
                        ' nor 31468 → those targets has a route here.
                        If Not ProjectPoint(dblX, dblY, 4258, 31468) Then Return False
                        If Not ProjectPoint(dblX, dblY, 31468, 4326) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 4178
                        If Not ProjectPoint(dblX, dblY, 4258, 31468) Then Return False
                        If Not ProjectPoint(dblX, dblY, 31468, 4178) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 4314
                        If Not ProjectPoint(dblX, dblY, 4258, 31468) Then Return False
                        If Not ProjectPoint(dblX, dblY, 31468, 4314) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 25831
                        ' To the UTM targets, the route runs from ETRS89 geographic to WGS84
                        ' geographic and then to UTM, written with enum members. The enum overload
                        ' turns them into Integer codes, so the first leg may itself take a route
                        ' of this method.
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 25832
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 25833
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 325833
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 5650
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV) Then Return False
                        x = dblX
                        y = dblY
                        Return True

                    Case 4647
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            ' The reverse routes from the UTM sources mirror the forward ones: UTM to WGS84
            ' geographic, then to ETRS89 geographic. Only 4258 is handled as a target for these
            ' sources.
            Case 25831
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 25832
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 25833
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 325833
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 5650
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 4647
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84) Then Return False
                        If Not ProjectPoint(dblX, dblY, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 4326
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        ' Although the two systems are marked as identical, the point is still
                        ' sent through 31468 and back, so the coordinates are reprojected rather
                        ' than copied.
                        If Not ProjectPoint(dblX, dblY, 4326, 31468) Then Return False
                        If Not ProjectPoint(dblX, dblY, 31468, 4258) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 4178
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectPoint(dblX, dblY, 4178, 31468) Then Return False
                        If Not ProjectPoint(dblX, dblY, 31468, 4258) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select

            Case 4314
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectPoint(dblX, dblY, 4314, 31468) Then Return False
                        If Not ProjectPoint(dblX, dblY, 31468, 4258) Then Return False
                        x = dblX
                        y = dblY
                        Return True
                End Select
        End Select

        ' No route matched, so False tells ProjectPoint to use DotSpatial for this pair.
        Return False
    End Function

    ''' <summary>
    ''' Projeziert eine Geometry Coordinate einen EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="Coordinate">GeometryCoordinate, die umprojeziert werden soll</param>
    ''' <param name="EPSGSource">Ein clsKnownSystems-Wert</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoint(ByRef Coordinate As NetTopologySuite.Geometries.Coordinate, ByVal EPSGSource As clsCoordinateSystems.eKnownEPSGSystems, ByVal EPSGTarget As clsCoordinateSystems.eKnownEPSGSystems) As Boolean
        ' Unbekannt is refused as either source or target.
        If EPSGSource = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then Return False
        If EPSGTarget = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then Return False

        ' The same system on both sides leaves the coordinate as it is and reports success.
        If EPSGSource = EPSGTarget Then Return True

        ' The enum's Integer value is used as the EPSG code. X and Y are passed ByRef, so the
        ' results land in the Coordinate object.
        Return ProjectPoint(Coordinate.X, Coordinate.Y, CInt(EPSGSource), CInt(EPSGTarget))
    End Function

    ''' <summary>
    ''' Projeziert eine Geometry Coordinate einen EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="Coordinate">GeometrY Coordiante, die umgerechnet werden sollen</param>
    ''' <param name="Proj4Source">Der als String enthaltene Proz4-Code des Quellsystems</param>
    ''' <param name="Proj4Target">Der als String enthaltene Proz4-Code des Zielsystems</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoint(ByRef Coordinate As NetTopologySuite.Geometries.Coordinate, ByVal Proj4Source As String, ByVal Proj4Target As String) As Boolean
        ' Callers must pass non-Nothing strings, since Trim is called on them; empty or
        ' whitespace-only definitions return False.
        If Proj4Source.Trim = "" Then Return False
        If Proj4Target.Trim = "" Then Return False

        ' Both strings are resolved only as Proj4 text here, whereas the x/y string overload also
        ' accepts a plain numeric EPSG code.
        Dim iEPSGSource As Integer = CoordSystems.GetEPSGFromProj4String(Proj4Source)
        Dim iEPSGTarget As Integer = CoordSystems.GetEPSGFromProj4String(Proj4Target)

        'ob die System überhaupt bekannt sind
        If iEPSGSource = 0 OrElse iEPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If iEPSGSource = iEPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(iEPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(iEPSGTarget) = False Then Return False

        ' Continues in the Integer x/y overload, which repeats the zero and equality checks before
        ' building ProjectionInfo objects.
        Return ProjectPoint(Coordinate.X, Coordinate.Y, iEPSGSource, iEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert eine Geometry Coordinate von einem EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="Coordinate">Ein Coordinate System</param>
    ''' <param name="EPSGSource">Erstes Koordinaten System</param>
    ''' <param name="EPSGTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoint(ByRef Coordinate As NetTopologySuite.Geometries.Coordinate, ByVal EPSGSource As Integer, ByVal EPSGTarget As Integer) As Boolean
        ' A code of 0 counts as unknown and is refused.
        If EPSGSource = 0 OrElse EPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If EPSGSource = EPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(EPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(EPSGTarget) = False Then Return False

        ' Only codes that CoordSystems reports as known reach these lookups.
        Dim oEPSGSource As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGSource)
        Dim oEPSGTarget As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGTarget)

        ' Coordinate.X and Coordinate.Y go ByRef into the core ProjectionInfo worker.
        Return ProjectPoint(Coordinate.X, Coordinate.Y, oEPSGSource, oEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert eine Geometry Coordinate aus EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="Coordinate">Ein Coordinate System</param>
    ''' <param name="ProjectionInfoSource">Erstes Koordinaten System</param>
    ''' <param name="ProjectionInfoTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoint(ByRef Coordinate As NetTopologySuite.Geometries.Coordinate, ByVal ProjectionInfoSource As DotSpatial.Projections.ProjectionInfo, ByVal ProjectionInfoTarget As DotSpatial.Projections.ProjectionInfo) As Boolean
        ' Thin wrapper; as a side effect of ProjectPointEx, the passed ProjectionInfo objects may
        ' have their AuthorityCode filled in.
        Return ProjectPoint(Coordinate.X, Coordinate.Y, ProjectionInfoSource, ProjectionInfoTarget)
    End Function

    ''' <summary>
    ''' Projeziert eine Koordinate aus einem EPSG-Kode in einen anderen
    ''' </summary>
    ''' <param name="x">Die X-Koordinate</param>
    ''' <param name="y">Die Y-Koordinate</param>
    ''' <param name="EPSGSource">Erstes Koordinaten System</param>
    ''' <param name="EPSGTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoint(ByRef x As Double,
                                 ByRef y As Double,
                                 ByVal EPSGSource As clsCoordinateSystems.eKnownEPSGSystems,
                                 ByVal EPSGTarget As clsCoordinateSystems.eKnownEPSGSystems) As Boolean

        ' Unbekannt on either side is refused.
        If EPSGSource = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then Return False
        If EPSGTarget = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then Return False

        If EPSGSource = EPSGTarget Then Return True

        ' The Integer overload performs the lookups. The UTM routes in ProjectPointEx call back
        ' into this overload with enum members.
        Return ProjectPoint(x, y, CInt(EPSGSource), CInt(EPSGTarget))
    End Function


    ''' <summary>
    ''' Projeziert eine Koordinate aus einem EPSG-Kode in einen anderen
    ''' </summary>
    ''' <param name="x">Die X-Koordinate</param>
    ''' <param name="y">Die Y-Koordinate</param>
    ''' <param name="EPSGSource">Erstes Koordinaten System</param>
    ''' <param name="EPSGTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoint(ByRef x As Double, ByRef y As Double, ByVal EPSGSource As Integer, ByVal EPSGTarget As Integer) As Boolean

        ' This overload does not consult IsKnownSystem. It passes the codes straight to
        ' GetProjectionInfo, and a Nothing result makes the core worker return False.
        If EPSGSource = 0 OrElse EPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If EPSGSource = EPSGTarget Then Return True

        Dim oEPSGSource As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGSource)
        Dim oEPSGTarget As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGTarget)

        ' The special routes in ProjectPointEx use this overload for their intermediate legs, so a
        ' change here affects every such route.
        Return ProjectPoint(x, y, oEPSGSource, oEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert eine Koordinate von einem Proj4String in einen anderen
    ''' </summary>
    ''' <param name="x">Die X-Koordinate</param>
    ''' <param name="y">Die Y-Koordinate</param>
    ''' <param name="Proj4Source">Erstes Koordinaten System in Proj4-Kodierung</param>
    ''' <param name="Proj4Target">Um welches System soll transformiert werden in Proj4-Kodierung</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoint(ByRef x As Double, ByRef y As Double, ByVal Proj4Source As String, ByVal Proj4Target As String) As Boolean
        ' The strings must not be Nothing; blank definitions are refused.
        If Proj4Source.Trim = "" Then Return False
        If Proj4Target.Trim = "" Then Return False

        'entweder in EPSG oder in Proj4-Klartext könnte die Eingabe enthalten sein
        Dim iEPSGSource As Integer
        ' A numeric string is taken directly as the EPSG code, e.g. "25832" gives 25832. Other
        ' text is translated from Proj4 by CoordSystems, and a result of 0 is treated as unknown
        ' below.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Source) Then
            iEPSGSource = CInt(Proj4Source)
        Else
            iEPSGSource = CoordSystems.GetEPSGFromProj4String(Proj4Source)
        End If

        Dim iEPSGTarget As Integer
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Target) Then
            iEPSGTarget = CInt(Proj4Target)
        Else
            iEPSGTarget = CoordSystems.GetEPSGFromProj4String(Proj4Target)
        End If

        'ob die System überhaupt bekannt sind
        If iEPSGSource = 0 OrElse iEPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If iEPSGSource = iEPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(iEPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(iEPSGTarget) = False Then Return False

        ' From here on, the path is the same as for integer codes.
        Return ProjectPoint(x, y, iEPSGSource, iEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert Punkte vom einen EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="PointsX">Die X-Koordinaten</param>
    ''' <param name="PointsY">Die Y-Koordinate</param>
    ''' <param name="PointsZ">Höhenwerte</param>
    ''' <param name="ProjectionInfoSource">Der Ursprüngliche Koordinatenreferenzsystem</param>
    ''' <param name="ProjectionInfoTarget">Der Koordinatenreferenzsystem, in welches die Punkte projeziert werden sollen</param>
    ''' <returns>True, wenn erfolgreich, ansonsten False</returns>
    ''' <remarks></remarks>
    Public Function ProjectPoints(ByRef PointsX() As Double,
                                  ByRef PointsY() As Double,
                                  ByRef PointsZ() As Double,
                                  ProjectionInfoSource As DotSpatial.Projections.ProjectionInfo,
                                  ProjectionInfoTarget As DotSpatial.Projections.ProjectionInfo) As Boolean

        ' A missing ProjectionInfo on either side is reported as failure before any array is read.
        If ProjectionInfoSource Is Nothing Then
            Return False
        End If
        If ProjectionInfoTarget Is Nothing Then
            Return False
        End If

        ' An empty array on any of the three axes counts as nothing to do and succeeds without
        ' changes. Otherwise, PointsY and PointsZ must be at least as long as PointsX, because
        ' they are indexed by its positions.
        If PointsX.Length = 0 Then Return True
        If PointsY.Length = 0 Then Return True
        If PointsZ.Length = 0 Then Return True

        ' ProjectPointsEx works on clones, so a route that fails after its first leg cannot leave
        ' the caller's arrays half-projected.
        Dim arrExX() As Double = CType(PointsX.Clone(), Double())
        Dim arrExY() As Double = CType(PointsY.Clone(), Double())
        Dim arrExZ() As Double = CType(PointsZ.Clone(), Double())
        ' When a special route applies, or both codes are equal, the clones carry the result and
        ' are copied back element by element. The caller's array objects therefore stay the same,
        ' and Z is copied back as well.
        If ProjectPointsEx(arrExX, arrExY, arrExZ, ProjectionInfoSource, ProjectionInfoTarget) = True Then
            Array.Copy(arrExX, PointsX, arrExX.Length)
            Array.Copy(arrExY, PointsY, arrExY.Length)
            Array.Copy(arrExZ, PointsZ, arrExZ.Length)
            Return True
        End If

        ' Interleaves the points as x0, y0, x1, y1, … for DotSpatial. Example: three points give a
        ' six-element array, with the second point's y at index 3.
        Dim arrXY() As Double = New Double((PointsX.Length * 2) - 1) {}
        For i As Integer = 0 To PointsX.Length - 1
            arrXY(i * 2) = PointsX(i)
            arrXY(i * 2 + 1) = PointsY(i)
        Next

        ' The point count handed to DotSpatial is PointsZ.Length, so PointsZ must have one entry
        ' per point.
        DotSpatial.Projections.Reproject.ReprojectPoints(arrXY, PointsZ, ProjectionInfoSource, ProjectionInfoTarget, 0, PointsZ.Length)

        ' NaN in the first point's x or y, detected by self-inequality, is reported as failure,
        ' and the caller's X and Y arrays are then not overwritten.
        If arrXY(0) <> arrXY(0) OrElse arrXY(1) <> arrXY(1) Then
            Return False
        End If

        ' Infinite values in the first point are refused in the same way.
        If System.Double.IsInfinity(arrXY(0)) Then Return False
        If System.Double.IsInfinity(arrXY(1)) Then Return False

        ' De-interleaves the result back into the caller's arrays. i is always even, so the
        ' floating-point division i / 2 gives an exact index.
        For i As Integer = 0 To arrXY.Length - 2 Step 2
            PointsX(i / 2) = arrXY(i)
            PointsY(i / 2) = arrXY(i + 1)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Array counterpart of ProjectPointEx. It returns True when a two-leg route through 31468 or
    ''' 4326 has handled the pair, or when the codes are equal, and False so that ProjectPoints uses
    ''' DotSpatial directly. Unlike ProjectPointEx, 3857 pairs go to DotSpatial. Each leg calls the
    ''' Integer ProjectPoints overload, which re-enters ProjectPoints and this method.
    ''' </summary>
    Private Function ProjectPointsEx(ByRef PointsX() As Double, ByRef PointsY() As Double, ByRef PointsZ() As Double, ProjectionInfoSource As DotSpatial.Projections.ProjectionInfo, ProjectionInfoTarget As DotSpatial.Projections.ProjectionInfo) As Boolean
        ' These locals refer to the same array objects as the parameters, which are the clones
        ' made by ProjectPoints, so each leg's element writes reach the caller.
        Dim arrPointsX() As Double = PointsX
        Dim arrPointsY() As Double = PointsY
        Dim arrPointsZ() As Double = PointsZ

        ' Missing authority codes are looked up and stored on the ProjectionInfo objects, which
        ' the caller keeps.
        If ProjectionInfoSource.AuthorityCode = 0 Then
            ProjectionInfoSource.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoSource)
        End If
        If ProjectionInfoTarget.AuthorityCode = 0 Then
            ProjectionInfoTarget.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoTarget)
        End If

        'siehe auch Funktion:  ProjectFeatureSet
        If ProjectionInfoSource.AuthorityCode = 0 OrElse ProjectionInfoTarget.AuthorityCode = 0 Then
            Return False
        End If

        ' With equal codes, nothing changes and True is returned, so ProjectPoints copies the
        ' unchanged clones back.
        If ProjectionInfoSource.AuthorityCode = ProjectionInfoTarget.AuthorityCode Then Return True

        Select Case ProjectionInfoSource.AuthorityCode
            Case 4258

                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4326 'beide identisch
                        ' Each leg converts all points. If the second leg fails, the arrays
                        ' already hold 31468 values, which is why ProjectPoints hands clones to
                        ' this method.
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 4178 'beide identisch
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 4314 'beide identisch
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 25831
                        ' The ETRS89-to-UTM targets go via 4326 instead of 31468. The first leg,
                        ' 4258 → 4326, re-enters this method and itself passes through 31468.
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 25832
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 25833
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 325833
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 5650
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                    Case 4647
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select

            Case 25831
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        ' Reverse route for the UTM sources: UTM → 4326 by DotSpatial, then 4326 →
                        ' 4258, which re-enters this method and passes through 31468.
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select

            Case 25832
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select

            Case 25833
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select
            Case 325833
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select
            Case 5650
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select
            Case 4647
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select

            Case 4326
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select

            Case 4178
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select
            Case 4314
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select
        End Select

        ' No route for this pair, so False makes ProjectPoints reproject the caller's arrays with
        ' DotSpatial.
        Return False
    End Function

    ''' <summary>
    ''' Projeziert Punkte vom einen EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="PointsX">Die X-Koordinaten</param>
    ''' <param name="PointsY">Die Y-Koordinate</param>
    ''' <param name="PointsZ">Höhenwerte</param>
    ''' <param name="EPSGSource">Erstes Koordinaten System</param>
    ''' <param name="EPSGTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoints(ByRef PointsX() As Double,
                                  ByRef PointsY() As Double,
                                  ByRef PointsZ() As Double,
                                  ByVal EPSGSource As Integer,
                                  ByVal EPSGTarget As Integer) As Boolean

        ' A zero code is refused, and equal codes succeed without touching the arrays.
        If EPSGSource = 0 OrElse EPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If EPSGSource = EPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(EPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(EPSGTarget) = False Then Return False

        ' A Nothing result from these lookups is caught by the ProjectionInfo overload, which then
        ' returns False.
        Dim oEPSGSource As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGSource)
        Dim oEPSGTarget As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGTarget)

        ' The routes in ProjectPointsEx call this overload for each of their legs.
        Return ProjectPoints(PointsX, PointsY, PointsZ, oEPSGSource, oEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert Punkte vom einen EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="PointsX">Die X-Koordinaten</param>
    ''' <param name="PointsY">Die Y-Koordinate</param>
    ''' <param name="PointsZ">Höhenwerte</param>
    ''' <param name="Proj4Source">Erstes Koordinaten System</param>
    ''' <param name="Proj4Target">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectPoints(ByRef PointsX() As Double,
                                  ByRef PointsY() As Double,
                                  ByRef PointsZ() As Double,
                                  ByVal Proj4Source As String,
                                  ByVal Proj4Target As String) As Boolean
        ' Strings must not be Nothing, since Trim is called on them; blank input returns False.
        If Proj4Source.Trim = "" Then Return False
        If Proj4Target.Trim = "" Then Return False

        'entweder in EPSG oder in Proj4-Klartext könnte die Eingabe enthalten sein
        Dim iEPSGSource As Integer
        ' Each side may be a numeric EPSG code or Proj4 text; a resolved code of 0 counts as
        ' unknown.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Source) Then
            iEPSGSource = CInt(Proj4Source)
        Else
            iEPSGSource = CoordSystems.GetEPSGFromProj4String(Proj4Source)
        End If

        Dim iEPSGTarget As Integer
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Target) Then
            iEPSGTarget = CInt(Proj4Target)
        Else
            iEPSGTarget = CoordSystems.GetEPSGFromProj4String(Proj4Target)
        End If

        'ob die System überhaupt bekannt sind
        If iEPSGSource = 0 OrElse iEPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If iEPSGSource = iEPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(iEPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(iEPSGTarget) = False Then Return False

        ' Continues through the Integer overload, which repeats the zero, equality and
        ' known-system checks.
        Return ProjectPoints(PointsX, PointsY, PointsZ, iEPSGSource, iEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert alle Elemente eines Features von einem EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="oFeatures">Die Featureset, welches projeziert wird</param>
    ''' <param name="ProjectionInfoSource">Erstes Koordinaten System</param>
    ''' <param name="ProjectionInfoTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectFeatureSet(ByRef oFeatures As DotSpatial.Data.FeatureSet,
                                      ProjectionInfoSource As DotSpatial.Projections.ProjectionInfo,
                                      ProjectionInfoTarget As DotSpatial.Projections.ProjectionInfo) As Boolean

        ' Both ProjectionInfo objects are required.
        If ProjectionInfoSource Is Nothing Then
            Return False
        End If
        If ProjectionInfoTarget Is Nothing Then
            Return False
        End If

        ' As in ProjectPointEx, missing authority codes are resolved and stored on the passed
        ' objects.
        If ProjectionInfoSource.AuthorityCode = 0 Then
            ProjectionInfoSource.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoSource)
        End If
        If ProjectionInfoTarget.AuthorityCode = 0 Then
            ProjectionInfoTarget.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoTarget)
        End If

        'siehe auch Funktion:  ProjectFeatureSet
        If ProjectionInfoSource.AuthorityCode = 0 OrElse ProjectionInfoTarget.AuthorityCode = 0 Then
            Return False
        End If

        ' With equal codes, the feature set is left unchanged and its Projection property is not
        ' set.
        If ProjectionInfoSource.AuthorityCode = ProjectionInfoTarget.AuthorityCode Then Return True

        ' Same two-leg table as in ProjectPointsEx, applied to the whole feature set. Each leg
        ' calls the Integer overload, which lands back here and, for a pair without a route,
        ' reaches the DotSpatial Reproject call at the end.
        Select Case ProjectionInfoSource.AuthorityCode
            Case 4258

                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4326 'beide identisch
                        ' Each leg changes the feature set in place, so a False from the second
                        ' leg leaves it holding the 31468 coordinates produced by the first.
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 4178 'beide identisch
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 4314 'beide identisch
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 25831
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 25832
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 25833
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 325833
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 5650
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                    Case 4647
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select

            Case 25831
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False

                        Return True
                End Select

            Case 25832
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select

            Case 25833
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select

            Case 325833
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select

            Case 4647
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select

            Case 5650
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 4326) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 4326, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select

            Case 4326
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True

                End Select

            Case 4178
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select

            Case 4314
                Select Case ProjectionInfoTarget.AuthorityCode
                    Case 4258 'beide identisch
                        If Not ProjectFeatureSet(oFeatures, ProjectionInfoSource.AuthorityCode, 31468) Then Return False
                        If Not ProjectFeatureSet(oFeatures, 31468, ProjectionInfoTarget.AuthorityCode) Then Return False
                        Return True
                End Select
        End Select

        ' For pairs without a route, the source ProjectionInfo is assigned to the set first, so
        ' that Reproject transforms from the stated source regardless of what Projection held
        ' before.
        oFeatures.Projection = ProjectionInfoSource
        oFeatures.Reproject(ProjectionInfoTarget)
        Return True
    End Function


    ''' <summary>
    ''' Projeziert alle Elemente eines Features von einem EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="oFeatures">Die Featureset, welches projeziert wird</param>
    ''' <param name="EPSGSource">Erstes Koordinaten System</param>
    ''' <param name="EPSGTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectFeatureSet(ByRef oFeatures As DotSpatial.Data.FeatureSet, ByVal EPSGSource As Integer, ByVal EPSGTarget As Integer) As Boolean
        ' Zero codes are refused, and equal codes succeed without touching the features.
        If EPSGSource = 0 OrElse EPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If EPSGSource = EPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(EPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(EPSGTarget) = False Then Return False

        ' The ProjectionInfo overload refuses a Nothing result from these lookups.
        Dim oEPSGSource As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGSource)
        Dim oEPSGTarget As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGTarget)

        Return ProjectFeatureSet(oFeatures, oEPSGSource, oEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert alle Elemente eines Features von einem Proj4-Code in einen anderen
    ''' </summary>
    ''' <param name="oFeatures">Die Featureset, welches projeziert wird</param>
    ''' <param name="Proj4Source">Erstes Koordinaten System in Proj4-Kodierung</param>
    ''' <param name="Proj4Target">Um welches System soll transformiert werden in Proj4-Kodierung</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectFeatureSet(ByRef oFeatures As DotSpatial.Data.FeatureSet, ByVal Proj4Source As String, ByVal Proj4Target As String) As Boolean
        ' Strings must be non-Nothing; blank input returns False.
        If Proj4Source.Trim = "" Then Return False
        If Proj4Target.Trim = "" Then Return False

        'entweder in EPSG oder in Proj4-Klartext könnte die Eingabe enthalten sein
        Dim iEPSGSource As Integer
        ' A numeric string is used directly as the EPSG code, and other text is resolved as Proj4;
        ' 0 means unknown.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Source) Then
            iEPSGSource = CInt(Proj4Source)
        Else
            iEPSGSource = CoordSystems.GetEPSGFromProj4String(Proj4Source)
        End If

        Dim iEPSGTarget As Integer
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Target) Then
            iEPSGTarget = CInt(Proj4Target)
        Else
            iEPSGTarget = CoordSystems.GetEPSGFromProj4String(Proj4Target)
        End If

        'ob die System überhaupt bekannt sind
        If iEPSGSource = 0 OrElse iEPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If iEPSGSource = iEPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(iEPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(iEPSGTarget) = False Then Return False

        ' Known, distinct codes continue in the Integer overload.
        Return ProjectFeatureSet(oFeatures, iEPSGSource, iEPSGTarget)
    End Function


    ''' <summary>
    ''' Projeziert alle Elemente einer Geometry von einem EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="Geometry">Die Geometry, welches projeziert wird</param>
    ''' <param name="ProjectionInfoSource">Erstes Koordinaten System</param>
    ''' <param name="ProjectionInfoTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectGeometry(ByRef Geometry As NetTopologySuite.Geometries.Geometry,
                                    ProjectionInfoSource As DotSpatial.Projections.ProjectionInfo,
                                    ProjectionInfoTarget As DotSpatial.Projections.ProjectionInfo) As Boolean

        ' A Nothing geometry returns False before anything else is checked.
        If Geometry Is Nothing Then Return False

        If ProjectionInfoSource Is Nothing Then
            Return False
        End If
        If ProjectionInfoTarget Is Nothing Then
            Return False
        End If

        ' Authority codes are resolved here as well, so that equal systems are detected before any
        ' work.
        If ProjectionInfoSource.AuthorityCode = 0 Then
            ProjectionInfoSource.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoSource)
        End If
        If ProjectionInfoTarget.AuthorityCode = 0 Then
            ProjectionInfoTarget.AuthorityCode = CoordSystems.GetEPSGFromProjectionInfo(ProjectionInfoTarget)
        End If

        'siehe auch Funktion:  ProjectFeatureSet
        If ProjectionInfoSource.AuthorityCode = 0 OrElse ProjectionInfoTarget.AuthorityCode = 0 Then
            Return False
        End If

        ' With the same code on both sides, the caller keeps the same geometry object, and the
        ' factory does not rebuild it.
        If ProjectionInfoSource.AuthorityCode = ProjectionInfoTarget.AuthorityCode Then Return True

        ' Geometries with more than 100 points take the feature-set route, while 100 points or
        ' fewer use the array path. If ProjectFeatureSet returns False, execution continues with
        ' the array path below.
        If Geometry.NumPoints > 100 Then
            'Es ist möglich, das innerhalb der folgenden Funktionsaufrufe die Geometry durch einen LinearRing ersetzt wird.
            'Durch die geriend Anzahl an Punkten wird gleich eine Feuture verwendet, da der Overhead geringer ist.
            Dim oFeatures As New DotSpatial.Data.FeatureSet(Geometry.OgcGeometryType)
            oFeatures.Features.Add(New DotSpatial.Data.Feature(Geometry))
            If ProjectFeatureSet(oFeatures, ProjectionInfoSource, ProjectionInfoTarget) Then
                ' On success, the caller receives the geometry held by the reprojected feature,
                ' which need not be the object passed in.
                Geometry = oFeatures.Features(0).Geometry
                Return True
            End If
        End If

        ' Array path: one slot per coordinate for X and Y, plus a Z array filled with zeros; input
        ' Z values are neither used nor written back.
        Dim arrPointsZ() As Double = New Double(Geometry.Coordinates.Length - 1) {}
        Dim arrPointsX() As Double = New Double(Geometry.Coordinates.Length - 1) {}
        Dim arrPointsY() As Double = New Double(Geometry.Coordinates.Length - 1) {}

        Dim arrCoordinates() As Coordinate = Geometry.Coordinates
        For i As Integer = 0 To arrCoordinates.Length - 1
            arrPointsX(i) = arrCoordinates(i).X
            arrPointsY(i) = arrCoordinates(i).Y
            arrPointsZ(i) = 0.0
        Next

        ' ProjectPoints may take a special route through 31468 or 4326 or reproject with
        ' DotSpatial. On False, the coordinates have not been written to.
        If ProjectPoints(arrPointsX, arrPointsY, arrPointsZ, ProjectionInfoSource, ProjectionInfoTarget) = False Then
            Return False
        End If

        ' Writes the projected X and Y back through the geometry's Coordinates array, index by
        ' index, in the same order they were read.
        For i As Integer = 0 To Geometry.Coordinates.Length - 1
            Geometry.Coordinates(i).X = arrPointsX(i)
            Geometry.Coordinates(i).Y = arrPointsY(i)
        Next

        ' The geometry is then re-created by the shared factory from the updated one, and the
        ' ByRef parameter now refers to that result.
        Geometry = Factory.CreateGeometry(Geometry)

        Return True
    End Function


    ''' <summary>
    ''' Projeziert alle Elemente einer Geometry von einem EPSG-Code in einen anderen
    ''' </summary>
    ''' <param name="Geometry">Die Geometry, welches projeziert wird</param>
    ''' <param name="EPSGSource">Erstes Koordinaten System</param>
    ''' <param name="EPSGTarget">Um welches System soll transformiert werden</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectGeometry(ByRef Geometry As NetTopologySuite.Geometries.Geometry, ByVal EPSGSource As Integer, ByVal EPSGTarget As Integer) As Boolean

        ' Zero codes are refused, and equal codes succeed with the geometry untouched.
        If EPSGSource = 0 OrElse EPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If EPSGSource = EPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(EPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(EPSGTarget) = False Then Return False

        Dim oEPSGSource As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGSource)
        Dim oEPSGTarget As DotSpatial.Projections.ProjectionInfo = CoordSystems.GetProjectionInfo(EPSGTarget)

        ' Known codes are turned into ProjectionInfo objects for the main ProjectGeometry
        ' overload.
        Return ProjectGeometry(Geometry, oEPSGSource, oEPSGTarget)
    End Function

    ''' <summary>
    ''' Projeziert alle Elemente einer Geometry von einem Proj4-Code in einen anderen
    ''' </summary>
    ''' <param name="Geometry">Die Geometry, welches projeziert wird</param>
    ''' <param name="Proj4Source">Erstes Koordinaten System in Proj4-Kodierung</param>
    ''' <param name="Proj4Target">Um welches System soll transformiert werden in Proj4-Kodierung</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProjectGeometry(ByRef Geometry As NetTopologySuite.Geometries.Geometry, ByVal Proj4Source As String, ByVal Proj4Target As String) As Boolean
        ' Strings must not be Nothing; blank definitions are refused.
        If Proj4Source.Trim = "" Then Return False
        If Proj4Target.Trim = "" Then Return False

        'entweder in EPSG oder in Proj4-Klartext könnte die Eingabe enthalten sein
        Dim iEPSGSource As Integer
        ' Each side may be a numeric EPSG code or Proj4 text; 0 after resolving means unknown.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Source) Then
            iEPSGSource = CInt(Proj4Source)
        Else
            iEPSGSource = CoordSystems.GetEPSGFromProj4String(Proj4Source)
        End If

        Dim iEPSGTarget As Integer
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Proj4Target) Then
            iEPSGTarget = CInt(Proj4Target)
        Else
            iEPSGTarget = CoordSystems.GetEPSGFromProj4String(Proj4Target)
        End If

        'ob die System überhaupt bekannt sind
        If iEPSGSource = 0 OrElse iEPSGTarget = 0 Then Return False

        'Prüfen ob der gleiche Bezugsrahmen angegeben wurde
        If iEPSGSource = iEPSGTarget Then Return True

        'Nur bekannte Systeme entgegennehmen
        If CoordSystems.IsKnownSystem(iEPSGSource) = False Then Return False
        If CoordSystems.IsKnownSystem(iEPSGTarget) = False Then Return False

        ' Continues in the Integer overload, which repeats the checks and builds the
        ' ProjectionInfo objects.
        Return ProjectGeometry(Geometry, iEPSGSource, iEPSGTarget)
    End Function
End Class
