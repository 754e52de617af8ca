' Stand-in for DotSpatial.Projections, written from this repository's callers; transformations hand on to ProjNET.
Imports System.Globalization
Imports System.Text
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

Namespace DotSpatial.Projections

    Public Enum DatumType
        Unknown = 0
        WGS84 = 1
        Param3 = 2
        Param7 = 3
        GridShift = 4
    End Enum

    Public Enum Proj4Ellipsoid
        WGS_1984
        GRS_1980
        Bessel_1841
        Krasovsky_1940
        International_1924
        Clarke_1866
        Sphere
    End Enum

    Public Enum Proj4Datum
        WGS84
        Potsdam
        GGRS87
        NAD27
        NAD83
        Hermannskogel
    End Enum

    Public Class Spheroid
        Public Property Name As String = "WGS_1984"
        Public Property EquatorialRadius As Double = 6378137.0
        Public Property PolarRadius As Double = 6356752.314245179

        Public Property InverseFlattening As Double
            Get
                If EquatorialRadius = PolarRadius Then Return 0
                Return EquatorialRadius / (EquatorialRadius - PolarRadius)
            End Get
            Set(value As Double)
                If value = 0 Then PolarRadius = EquatorialRadius Else PolarRadius = EquatorialRadius - EquatorialRadius / value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(known As Proj4Ellipsoid)
            AssignKnownEllipsoid(known)
        End Sub

        Public Sub AssignKnownEllipsoid(known As Proj4Ellipsoid)
            Name = known.ToString()
            Select Case known
                Case Proj4Ellipsoid.WGS_1984 : SetAxes(6378137.0, 298.257223563)
                Case Proj4Ellipsoid.GRS_1980 : SetAxes(6378137.0, 298.257222101)
                Case Proj4Ellipsoid.Bessel_1841 : SetAxes(6377397.155, 299.1528128)
                Case Proj4Ellipsoid.Krasovsky_1940 : SetAxes(6378245.0, 298.3)
                Case Proj4Ellipsoid.International_1924 : SetAxes(6378388.0, 297.0)
                Case Proj4Ellipsoid.Clarke_1866 : EquatorialRadius = 6378206.4 : PolarRadius = 6356583.8
                Case Proj4Ellipsoid.Sphere : EquatorialRadius = 6370997.0 : PolarRadius = 6370997.0
            End Select
        End Sub

        Friend Sub SetAxes(a As Double, rf As Double)
            EquatorialRadius = a
            InverseFlattening = rf
        End Sub

        ''' <summary>
        ''' Only these seven Proj4 ellipsoid names are known, and any other name throws
        ''' ArgumentException, whereas DotSpatial recognises many more Proj4 ellipsoid names.
        ''' </summary>
        Friend Shared Function FromProj4Name(name As String) As Spheroid
            Select Case name.ToLowerInvariant()
                Case "wgs84" : Return New Spheroid(Proj4Ellipsoid.WGS_1984)
                Case "grs80" : Return New Spheroid(Proj4Ellipsoid.GRS_1980)
                Case "bessel" : Return New Spheroid(Proj4Ellipsoid.Bessel_1841)
                Case "krass" : Return New Spheroid(Proj4Ellipsoid.Krasovsky_1940)
                Case "intl" : Return New Spheroid(Proj4Ellipsoid.International_1924)
                Case "clrk66" : Return New Spheroid(Proj4Ellipsoid.Clarke_1866)
                Case "sphere" : Return New Spheroid(Proj4Ellipsoid.Sphere)
            End Select
            Throw New ArgumentException("Unknown ellipsoid: " & name)
        End Function

        Friend ReadOnly Property Proj4Name As String
            Get
                Select Case Name
                    Case "WGS_1984" : Return "WGS84"
                    Case "GRS_1980" : Return "GRS80"
                    Case "Bessel_1841" : Return "bessel"
                    Case "Krasovsky_1940" : Return "krass"
                    Case "International_1924" : Return "intl"
                    Case "Clarke_1866" : Return "clrk66"
                End Select
                Return Nothing
            End Get
        End Property
    End Class

    Public Class Datum
        Public Property Name As String
        Public Property DatumType As DatumType = DatumType.Unknown
        Public Property Spheroid As Spheroid = New Spheroid()
        Public Property ToWGS84 As Double()

        Public Sub New()
        End Sub

        Public Sub New(known As Proj4Datum)
            Select Case known
                Case Proj4Datum.WGS84
                    Name = "WGS84" : Spheroid = New Spheroid(Proj4Ellipsoid.WGS_1984) : DatumType = DatumType.WGS84
                Case Proj4Datum.Potsdam
                    Name = "potsdam" : Spheroid = New Spheroid(Proj4Ellipsoid.Bessel_1841)
                    ToWGS84 = New Double() {598.1, 73.7, 418.2, 0.202, 0.045, -2.455, 6.7} : DatumType = DatumType.Param7
                Case Proj4Datum.Hermannskogel
                    Name = "hermannskogel" : Spheroid = New Spheroid(Proj4Ellipsoid.Bessel_1841)
                    ToWGS84 = New Double() {577.326, 90.129, 463.919, 5.137, 1.474, 5.297, 2.4232} : DatumType = DatumType.Param7
                ' Only WGS84, Potsdam and Hermannskogel are filled in here. NAD27, NAD83 and
                ' GGRS87 throw NotSupportedException, whereas DotSpatial sets those datums up from
                ' this enum.
                Case Else
                    Throw New NotSupportedException("Datum " & known.ToString())
            End Select
        End Sub
    End Class

    Public Class Meridian
        Public Property Longitude As Double
        Public Property Name As String = "Greenwich"
    End Class

    Public Class AngularUnit
        Public Property Name As String = "Degree"
        Public Property Radians As Double = Math.PI / 180.0
    End Class

    Public Class LinearUnit
        Public Property Name As String = "Meter"
        Public Property Meters As Double = 1.0
    End Class

    Public Class GeographicInfo
        Public Property Name As String
        Public Property Datum As Datum = New Datum()
        Public Property Meridian As Meridian = New Meridian()
        Public Property Unit As AngularUnit = New AngularUnit()
    End Class

    ''' <summary>A coordinate system described by its Proj4 parameters; converted to ProjNET for work.</summary>
    Public Class ProjectionInfo
        Public Property AuthorityCode As Integer
        Public Property Authority As String
        Public Property Name As String
        ''' <summary>Proj4 projection name (tmerc, utm, laea, lcc, merc, cass, longlat, ...).</summary>
        Public Property Proj4Name As String = "longlat"
        Public Property IsLatLon As Boolean = True
        Public Property GeographicInfo As GeographicInfo = New GeographicInfo()
        Public Property Unit As LinearUnit = New LinearUnit()
        Public Property CentralMeridian As Double?
        Public Property LatitudeOfOrigin As Double?
        Public Property FalseEasting As Double?
        Public Property FalseNorthing As Double?
        Public Property ScaleFactor As Double = 1.0
        Public Property StandardParallel1 As Double?
        Public Property StandardParallel2 As Double?
        Public Property Zone As Integer?
        Public Property IsSouth As Boolean
        Public Property alpha As Double?
        Public Property bns As Integer?
        Public Property czech As Integer?
        Public Property Geoc As Boolean
        Public Property guam As Boolean?
        Public Property h As Double?
        Public Property lat_ts As Double?
        Public Property lon_1 As Double?
        Public Property lon_2 As Double?
        Public Property lonc As Double?
        Public Property M As Integer?
        Public Property mGeneral As Integer?
        Public Property n As Double?
        Public Property no_rot As Boolean?
        Public Property rot_conv As Boolean?
        Public Property to_meter As Double?
        Public Property W As Integer?
        Public Property NoDefs As Boolean
        Public Property Over As Boolean
        Public Property Lam0 As Double
        Public Property Lam1 As Double
        Public Property Lam2 As Double
        Public Property Phi0 As Double
        Public Property Phi1 As Double
        Public Property Phi2 As Double
        Friend Property IsPseudoMercator As Boolean

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>
        ''' The copy is rebuilt from the Proj4 text, so Name, Authority, AuthorityCode, the datum
        ''' name and every member that ToProj4String does not write are lost. DotSpatial's Clone
        ''' copies the object's members instead.
        ''' </summary>
        Public Function Clone() As ProjectionInfo
            Return FromProj4String(ToProj4String())
        End Function

        Public Shared Function FromProj4String(proj4 As String) As ProjectionInfo
            Dim p As New ProjectionInfo()
            Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each part In proj4.Split(New Char() {"+"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim kv = part.Split(New Char() {"="c}, 2)
                If Not values.ContainsKey(kv(0).Trim()) Then values.Add(kv(0).Trim(), If(kv.Length > 1, kv(1).Trim(), ""))
            Next
            Dim d = Function(key As String) If(values.ContainsKey(key), CType(Double.Parse(values(key), Inv), Double?), CType(Nothing, Double?))
            If Not values.ContainsKey("proj") Then Throw New ArgumentException("Proj4 string without +proj: " & proj4)
            p.Proj4Name = values("proj").ToLowerInvariant()
            If p.Proj4Name = "latlong" OrElse p.Proj4Name = "lonlat" OrElse p.Proj4Name = "latlon" Then p.Proj4Name = "longlat"
            p.IsLatLon = (p.Proj4Name = "longlat")
            p.CentralMeridian = d("lon_0")
            p.LatitudeOfOrigin = d("lat_0")
            p.StandardParallel1 = d("lat_1")
            p.StandardParallel2 = d("lat_2")
            p.lat_ts = d("lat_ts")
            p.lon_1 = d("lon_1") : p.lon_2 = d("lon_2")
            p.FalseEasting = d("x_0")
            p.FalseNorthing = d("y_0")
            If values.ContainsKey("k") Then p.ScaleFactor = d("k").Value
            If values.ContainsKey("k_0") Then p.ScaleFactor = d("k_0").Value
            p.to_meter = d("to_meter")
            p.NoDefs = values.ContainsKey("no_defs")
            p.Over = values.ContainsKey("over")
            p.IsSouth = values.ContainsKey("south")
            If values.ContainsKey("zone") Then p.Zone = Integer.Parse(values("zone"), Inv)
            If p.Proj4Name = "utm" Then
                If Not p.Zone.HasValue Then Throw New ArgumentException("utm without zone")
                p.CentralMeridian = p.Zone.Value * 6 - 183
                p.LatitudeOfOrigin = 0
                p.ScaleFactor = 0.9996
                p.FalseEasting = 500000
                p.FalseNorthing = If(p.IsSouth, 10000000, 0)
            End If
            p.SetRadians()
            If p.Proj4Name = "merc" AndAlso (values.ContainsKey("nadgrids") OrElse (values.ContainsKey("a") AndAlso values.ContainsKey("b") AndAlso values("a") = values("b"))) Then
                p.IsPseudoMercator = True
            End If

            Dim datum As New Datum()
            If values.ContainsKey("datum") Then
                Select Case values("datum").ToLowerInvariant()
                    Case "wgs84" : datum = New Datum(Proj4Datum.WGS84)
                    Case "potsdam" : datum = New Datum(Proj4Datum.Potsdam)
                    Case "hermannskogel" : datum = New Datum(Proj4Datum.Hermannskogel)
                    ' Only wgs84, potsdam and hermannskogel are accepted for +datum in this stub;
                    ' any other datum name throws NotSupportedException. DotSpatial also knows the
                    ' other Proj4 datum names, such as NAD83.
                    Case Else : Throw New NotSupportedException("Datum " & values("datum"))
                End Select
            End If
            If values.ContainsKey("ellps") Then
                Dim sph = Spheroid.FromProj4Name(values("ellps"))
                ' an explicit ellipsoid wins over the datum's own (as +ellps=GRS80 +datum=WGS84 means)
                datum.Spheroid = sph
            End If
            If values.ContainsKey("a") Then
                datum.Spheroid = New Spheroid() With {.Name = "Custom", .EquatorialRadius = d("a").Value, .PolarRadius = d("a").Value}
                If values.ContainsKey("b") Then datum.Spheroid.PolarRadius = d("b").Value
                If values.ContainsKey("rf") Then datum.Spheroid.InverseFlattening = d("rf").Value
            End If
            If values.ContainsKey("R") Then
                datum.Spheroid = New Spheroid() With {.Name = "Sphere", .EquatorialRadius = d("R").Value, .PolarRadius = d("R").Value}
            End If
            If values.ContainsKey("towgs84") Then
                datum.ToWGS84 = values("towgs84").Split(","c).Select(Function(s) Double.Parse(s, Inv)).ToArray()
                datum.DatumType = If(datum.ToWGS84.Length > 3, DatumType.Param7, DatumType.Param3)
            End If
            If datum.DatumType = DatumType.Unknown AndAlso (datum.Spheroid.Name = "WGS_1984" OrElse datum.Spheroid.Name = "GRS_1980") Then
                datum.DatumType = DatumType.WGS84
            End If
            p.GeographicInfo.Datum = datum
            ' Only m, km and ft are understood for +units. Any other unit name silently leaves
            ' meters here, whereas DotSpatial maps a longer list of Proj4 unit names.
            If values.ContainsKey("units") AndAlso values("units") <> "m" Then
                If values("units") = "km" Then p.Unit = New LinearUnit() With {.Name = "Kilometer", .Meters = 1000}
                If values("units") = "ft" Then p.Unit = New LinearUnit() With {.Name = "Foot", .Meters = 0.3048}
            End If
            If p.to_meter.HasValue Then p.Unit = New LinearUnit() With {.Name = "Custom", .Meters = p.to_meter.Value}
            Return p
        End Function

        Public Function ToProj4String() As String
            Dim sb As New StringBuilder()
            Dim add = Sub(key As String, v As Double?)
                          If v.HasValue Then sb.Append(" +" & key & "=" & v.Value.ToString("R", Inv))
                      End Sub
            If Proj4Name = "utm" AndAlso Zone.HasValue Then
                sb.Append("+proj=utm +zone=" & Zone.Value.ToString(Inv))
                If IsSouth Then sb.Append(" +south")
            Else
                sb.Append("+proj=" & Proj4Name)
                add("lat_0", LatitudeOfOrigin)
                add("lat_1", StandardParallel1)
                add("lat_2", StandardParallel2)
                add("lat_ts", lat_ts)
                add("lon_0", CentralMeridian)
                If Not IsLatLon AndAlso Proj4Name <> "laea" AndAlso Proj4Name <> "lcc" AndAlso Proj4Name <> "cass" Then add("k", ScaleFactor)
                add("x_0", FalseEasting)
                add("y_0", FalseNorthing)
            End If
            Dim sph = GeographicInfo.Datum.Spheroid
            If IsPseudoMercator Then
                sb.Append(" +a=" & sph.EquatorialRadius.ToString("R", Inv) & " +b=" & sph.EquatorialRadius.ToString("R", Inv) & " +nadgrids=@null")
            ElseIf sph.Proj4Name IsNot Nothing Then
                sb.Append(" +ellps=" & sph.Proj4Name)
            Else
                sb.Append(" +a=" & sph.EquatorialRadius.ToString("R", Inv) & " +b=" & sph.PolarRadius.ToString("R", Inv))
            End If
            If GeographicInfo.Datum.ToWGS84 IsNot Nothing Then
                sb.Append(" +towgs84=" & String.Join(",", GeographicInfo.Datum.ToWGS84.Select(Function(v) v.ToString("R", Inv))))
            End If
            If Not IsLatLon Then sb.Append(" +units=m")
            If NoDefs Then sb.Append(" +no_defs")
            Return sb.ToString()
        End Function

        ''' <summary>Reads the ESRI .prj text (PROJCS/GEOGCS with SPHEROID, PROJECTION and PARAMETERs).</summary>
        Public Shared Function FromEsriString(esri As String) As ProjectionInfo
            ' Only SPHEROID, DATUM, PROJECTION and plain numeric PARAMETER entries are picked out
            ' by pattern. UNIT, PRIMEM and the PROJCS name are not read, so Unit stays meters and
            ' Name stays Nothing, whereas DotSpatial parses the whole ESRI WKT.
            Dim p As New ProjectionInfo()
            Dim text = esri.Replace(vbCr, "").Replace(vbLf, "")
            Dim sphM = System.Text.RegularExpressions.Regex.Match(text, "SPHEROID\[""([^""]*)""\s*,\s*([0-9.eE+-]+)\s*,\s*([0-9.eE+-]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If sphM.Success Then
                Dim sph As New Spheroid() With {.Name = sphM.Groups(1).Value}
                sph.SetAxes(Double.Parse(sphM.Groups(2).Value, Inv), Double.Parse(sphM.Groups(3).Value, Inv))
                For Each known As Proj4Ellipsoid In [Enum].GetValues(GetType(Proj4Ellipsoid))
                    Dim k As New Spheroid(known)
                    If Math.Abs(k.EquatorialRadius - sph.EquatorialRadius) < 0.001 AndAlso Math.Abs(k.PolarRadius - sph.PolarRadius) < 0.001 Then sph = k : Exit For
                Next
                p.GeographicInfo.Datum.Spheroid = sph
            End If
            Dim datumM = System.Text.RegularExpressions.Regex.Match(text, "DATUM\[""([^""]*)""", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If datumM.Success Then
                Dim dn = datumM.Groups(1).Value.ToLowerInvariant()
                p.GeographicInfo.Datum.Name = datumM.Groups(1).Value
                If dn.Contains("hauptdreiecksnetz") OrElse dn.Contains("potsdam") Then
                    p.GeographicInfo.Datum.ToWGS84 = New Datum(Proj4Datum.Potsdam).ToWGS84
                    p.GeographicInfo.Datum.DatumType = DatumType.Param7
                ElseIf dn.Contains("wgs_1984") OrElse dn.Contains("etrs_1989") Then
                    p.GeographicInfo.Datum.DatumType = DatumType.WGS84
                End If
            End If
            Dim projM = System.Text.RegularExpressions.Regex.Match(text, "PROJECTION\[""([^""]*)""", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not projM.Success Then
                p.Proj4Name = "longlat" : p.IsLatLon = True
                Return p
            End If
            p.IsLatLon = False
            Select Case projM.Groups(1).Value.ToLowerInvariant()
                Case "transverse_mercator", "gauss_kruger" : p.Proj4Name = "tmerc"
                Case "lambert_azimuthal_equal_area" : p.Proj4Name = "laea"
                Case "lambert_conformal_conic", "lambert_conformal_conic_2sp" : p.Proj4Name = "lcc"
                Case "cassini", "cassini_soldner" : p.Proj4Name = "cass"
                Case "mercator", "mercator_1sp", "mercator_2sp", "mercator_auxiliary_sphere" : p.Proj4Name = "merc"
                Case "behrmann", "cylindrical_equal_area" : p.Proj4Name = "cea"
                Case Else : p.Proj4Name = projM.Groups(1).Value.ToLowerInvariant()
            End Select
            For Each pm As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(text, "PARAMETER\[""([^""]*)""\s*,\s*([0-9.eE+-]+)\]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                Dim v = Double.Parse(pm.Groups(2).Value, Inv)
                Select Case pm.Groups(1).Value.ToLowerInvariant()
                    Case "false_easting" : p.FalseEasting = v
                    Case "false_northing" : p.FalseNorthing = v
                    Case "central_meridian", "longitude_of_center" : p.CentralMeridian = v
                    Case "latitude_of_origin", "latitude_of_center" : p.LatitudeOfOrigin = v
                    Case "scale_factor" : p.ScaleFactor = v
                    Case "standard_parallel_1"
                        If p.Proj4Name = "cea" OrElse p.Proj4Name = "merc" Then p.lat_ts = v Else p.StandardParallel1 = v
                    Case "standard_parallel_2" : p.StandardParallel2 = v
                End Select
            Next
            If p.Proj4Name = "merc" AndAlso p.GeographicInfo.Datum.Spheroid.InverseFlattening = 0 Then p.IsPseudoMercator = True
            p.SetRadians()
            Return p
        End Function

        ''' <summary>Lam*/Phi* hold the central meridian, lon_1/lon_2, origin latitude and standard parallels in radians.</summary>
        Private Sub SetRadians()
            Dim rad = Function(v As Double?) If(v.HasValue, v.Value * Math.PI / 180.0, 0.0)
            Lam0 = rad(CentralMeridian) : Lam1 = rad(lon_1) : Lam2 = rad(lon_2)
            Phi0 = rad(LatitudeOfOrigin) : Phi1 = rad(StandardParallel1) : Phi2 = rad(StandardParallel2)
        End Sub

        Public Function ToEsriString() As String
            Dim sph = GeographicInfo.Datum.Spheroid
            Dim gcs = "GEOGCS[""GCS_" & If(GeographicInfo.Datum.Name, "unknown") & """,DATUM[""D_" & If(GeographicInfo.Datum.Name, "unknown") & """,SPHEROID[""" & sph.Name & """," &
                sph.EquatorialRadius.ToString("R", Inv) & "," & sph.InverseFlattening.ToString("R", Inv) & "]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]]"
            If IsLatLon Then Return gcs
            Dim projName As String
            Select Case Proj4Name
                Case "tmerc", "utm" : projName = "Transverse_Mercator"
                Case "laea" : projName = "Lambert_Azimuthal_Equal_Area"
                Case "lcc" : projName = "Lambert_Conformal_Conic"
                Case "cass" : projName = "Cassini"
                Case "merc" : projName = "Mercator"
                Case "cea" : projName = "Behrmann"
                Case Else : projName = Proj4Name
            End Select
            Dim sb As New StringBuilder("PROJCS[""" & If(Name, projName) & """," & gcs & ",PROJECTION[""" & projName & """]")
            Dim par = Sub(n As String, v As Double?)
                          If v.HasValue Then sb.Append(",PARAMETER[""" & n & """," & v.Value.ToString("R", Inv) & "]")
                      End Sub
            par("False_Easting", If(FalseEasting, 0))
            par("False_Northing", If(FalseNorthing, 0))
            par("Central_Meridian", If(CentralMeridian, 0))
            If Proj4Name = "tmerc" OrElse Proj4Name = "utm" Then par("Scale_Factor", ScaleFactor)
            par("Standard_Parallel_1", StandardParallel1)
            par("Standard_Parallel_2", StandardParallel2)
            If Proj4Name = "cea" OrElse Proj4Name = "merc" Then par("Standard_Parallel_1", lat_ts)
            par("Latitude_Of_Origin", LatitudeOfOrigin)
            sb.Append(",UNIT[""Meter""," & Unit.Meters.ToString("R", Inv) & "]]")
            Return sb.ToString()
        End Function

        ''' <summary>EPSG codes whose definitions this stand-in carries (Germany/Europe and the world systems).</summary>
        Private Shared ReadOnly EpsgTable As New Dictionary(Of Integer, String) From {
            {4326, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"},
            {4258, "+proj=longlat +ellps=GRS80 +no_defs"},
            {4314, "+proj=longlat +ellps=bessel +datum=potsdam +no_defs"},
            {4178, "+proj=longlat +ellps=krass +towgs84=24,-123,-94,0.02,-0.25,-0.13,1.1 +no_defs"},
            {3857, "+proj=merc +a=6378137 +b=6378137 +lat_ts=0 +lon_0=0 +x_0=0 +y_0=0 +k=1 +units=m +nadgrids=@null +no_defs"},
            {3034, "+proj=lcc +lat_1=35 +lat_2=65 +lat_0=52 +lon_0=10 +x_0=4000000 +y_0=2800000 +ellps=GRS80 +units=m +no_defs"},
            {3035, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs"},
            {25831, "+proj=utm +zone=31 +ellps=GRS80 +units=m +no_defs"},
            {25832, "+proj=utm +zone=32 +ellps=GRS80 +units=m +no_defs"},
            {25833, "+proj=utm +zone=33 +ellps=GRS80 +units=m +no_defs"},
            {32632, "+proj=utm +zone=32 +datum=WGS84 +units=m +no_defs"},
            {32633, "+proj=utm +zone=33 +datum=WGS84 +units=m +no_defs"},
            {31466, "+proj=tmerc +lat_0=0 +lon_0=6 +k=1 +x_0=2500000 +y_0=0 +ellps=bessel +datum=potsdam +units=m +no_defs"},
            {31467, "+proj=tmerc +lat_0=0 +lon_0=9 +k=1 +x_0=3500000 +y_0=0 +ellps=bessel +datum=potsdam +units=m +no_defs"},
            {31468, "+proj=tmerc +lat_0=0 +lon_0=12 +k=1 +x_0=4500000 +y_0=0 +ellps=bessel +datum=potsdam +units=m +no_defs"},
            {31469, "+proj=tmerc +lat_0=0 +lon_0=15 +k=1 +x_0=5500000 +y_0=0 +ellps=bessel +datum=potsdam +units=m +no_defs"},
            {2397, "+proj=tmerc +lat_0=0 +lon_0=9 +k=1 +x_0=3500000 +y_0=0 +ellps=krass +towgs84=24,-123,-94,0.02,-0.25,-0.13,1.1 +units=m +no_defs"},
            {2398, "+proj=tmerc +lat_0=0 +lon_0=12 +k=1 +x_0=4500000 +y_0=0 +ellps=krass +towgs84=24,-123,-94,0.02,-0.25,-0.13,1.1 +units=m +no_defs"},
            {2399, "+proj=tmerc +lat_0=0 +lon_0=15 +k=1 +x_0=5500000 +y_0=0 +ellps=krass +towgs84=24,-123,-94,0.02,-0.25,-0.13,1.1 +units=m +no_defs"},
            {3398, "+proj=tmerc +lat_0=0 +lon_0=12 +k=1 +x_0=4500000 +y_0=0 +ellps=bessel +towgs84=612.4,77,440.2,-0.054,0.057,-2.797,2.55 +units=m +no_defs"},
            {3399, "+proj=tmerc +lat_0=0 +lon_0=15 +k=1 +x_0=5500000 +y_0=0 +ellps=bessel +towgs84=612.4,77,440.2,-0.054,0.057,-2.797,2.55 +units=m +no_defs"},
            {3068, "+proj=cass +lat_0=52.41864827777778 +lon_0=13.62720366666667 +x_0=40000 +y_0=10000 +ellps=bessel +datum=potsdam +units=m +no_defs"}
        }

        Public Shared Function FromEpsgCode(code As Integer) As ProjectionInfo
            ' Only the codes in EpsgTable resolve, and any other code throws
            ' ArgumentOutOfRangeException. DotSpatial carries a full EPSG definition list.
            If Not EpsgTable.ContainsKey(code) Then Throw New ArgumentOutOfRangeException(NameOf(code), "EPSG code not known: " & code)
            Dim p = FromProj4String(EpsgTable(code))
            p.AuthorityCode = code
            p.Authority = "EPSG"
            Return p
        End Function

        Public Overrides Function ToString() As String
            Return ToProj4String()
        End Function

        ''' <summary>The ProjNET coordinate system this description stands for.</summary>
        Friend Function ToProjNet() As CoordinateSystem
            Dim f As New CoordinateSystemFactory()
            Dim sph = GeographicInfo.Datum.Spheroid
            Dim ell = f.CreateFlattenedSphere(If(sph.Name, "ellipsoid"), sph.EquatorialRadius, sph.InverseFlattening, ProjNet.CoordinateSystems.LinearUnit.Metre)
            Dim shift As Wgs84ConversionInfo = Nothing
            Dim tw = GeographicInfo.Datum.ToWGS84
            If tw IsNot Nothing Then
                If tw.Length >= 7 Then
                    shift = New Wgs84ConversionInfo(tw(0), tw(1), tw(2), tw(3), tw(4), tw(5), tw(6))
                Else
                    shift = New Wgs84ConversionInfo(tw(0), tw(1), tw(2), 0, 0, 0, 0)
                End If
            ElseIf GeographicInfo.Datum.DatumType = DatumType.WGS84 Then
                shift = New Wgs84ConversionInfo()
            End If
            Dim hd = f.CreateHorizontalDatum(If(GeographicInfo.Datum.Name, "datum"), ProjNet.CoordinateSystems.DatumType.HD_Geocentric, ell, shift)
            ' The prime meridian is always Greenwich here. GeographicInfo.Meridian is not read,
            ' and FromProj4String does not read +pm, whereas DotSpatial applies a prime meridian
            ' offset.
            Dim gcs = f.CreateGeographicCoordinateSystem("GCS", ProjNet.CoordinateSystems.AngularUnit.Degrees, hd, PrimeMeridian.Greenwich,
                                                         New AxisInfo("Lon", AxisOrientationEnum.East), New AxisInfo("Lat", AxisOrientationEnum.North))
            If IsLatLon Then Return gcs
            Dim pars As New List(Of ProjectionParameter)
            Dim className As String
            Select Case Proj4Name
                Case "tmerc", "utm" : className = "transverse_mercator"
                Case "laea" : className = "lambert_azimuthal_equal_area"
                Case "lcc" : className = "lambert_conformal_conic_2sp"
                Case "cass" : className = "cassini_soldner"
                Case "merc" : className = If(IsPseudoMercator, "pseudo-mercator", "mercator_1sp")
                Case "cea" : className = CylindricalEqualArea.ClassName_
                ' Only these six Proj4 projection families can be turned into a working system;
                ' any other name throws NotSupportedException when reprojecting. DotSpatial
                ' implements many more projections.
                Case Else : Throw New NotSupportedException("Projection not supported: " & Proj4Name)
            End Select
            pars.Add(New ProjectionParameter("latitude_of_origin", If(LatitudeOfOrigin, 0)))
            pars.Add(New ProjectionParameter("central_meridian", If(CentralMeridian, 0)))
            pars.Add(New ProjectionParameter("scale_factor", ScaleFactor))
            pars.Add(New ProjectionParameter("false_easting", If(FalseEasting, 0) * Unit.Meters))
            pars.Add(New ProjectionParameter("false_northing", If(FalseNorthing, 0) * Unit.Meters))
            If Proj4Name = "cea" Then pars.Add(New ProjectionParameter("standard_parallel_1", If(lat_ts, If(StandardParallel1, 0))))
            If Proj4Name = "lcc" Then
                pars.Add(New ProjectionParameter("standard_parallel_1", If(StandardParallel1, If(LatitudeOfOrigin, 0))))
                pars.Add(New ProjectionParameter("standard_parallel_2", If(StandardParallel2, If(StandardParallel1, If(LatitudeOfOrigin, 0)))))
            End If
            If Proj4Name = "cea" Then CylindricalEqualArea.EnsureRegistered()
            Dim proj = f.CreateProjection(className, className, pars)
            Dim unitM = New ProjNet.CoordinateSystems.LinearUnit(Unit.Meters, Unit.Name, "", 0, "", "", "")
            Return f.CreateProjectedCoordinateSystem("PCS", gcs, proj, unitM, New AxisInfo("East", AxisOrientationEnum.East), New AxisInfo("North", AxisOrientationEnum.North))
        End Function
    End Class

    ''' <summary>Cylindrical equal area on the ellipsoid (proj "cea", e.g. EPSG 6933, EASE-Grid 2.0), which ProjNET
    ''' lacks: its formulas, registered with ProjNET as a projection, so datum shifts and units go on through ProjNET.
    ''' The standard parallel (lat_ts) is "standard_parallel_1".</summary>
    Friend Class CylindricalEqualArea
        Inherits ProjNet.CoordinateSystems.Projections.MapProjection
        Friend Const ClassName_ As String = "cylindrical_equal_area"
        Private Shared ReadOnly Registered As Boolean = Register()
        Private ReadOnly _Pars As List(Of ProjectionParameter)
        Private ReadOnly _k0 As Double
        Private ReadOnly _qp As Double

        Private Shared Function Register() As Boolean
            ProjNet.CoordinateSystems.Projections.ProjectionsRegistry.Register(ClassName_, GetType(CylindricalEqualArea))
            Return True
        End Function

        ''' <summary>Makes sure ProjNET knows the projection before a system with it is built.</summary>
        Friend Shared Sub EnsureRegistered()
            If Not Registered Then Register()
        End Sub

        Public Sub New(parameters As IEnumerable(Of ProjectionParameter))
            Me.New(parameters, Nothing)
        End Sub

        Public Sub New(parameters As IEnumerable(Of ProjectionParameter), inverse As CylindricalEqualArea)
            MyBase.New(parameters, inverse)
            _Pars = parameters.ToList()
            Dim ts = _Pars.FirstOrDefault(Function(p) String.Equals(p.Name, "standard_parallel_1", StringComparison.OrdinalIgnoreCase))
            Dim phiTs = If(ts Is Nothing, 0.0, ts.Value * Math.PI / 180.0)
            _k0 = Math.Cos(phiTs) / Math.Sqrt(1 - _es * Math.Sin(phiTs) ^ 2)
            _qp = Q(1.0)
        End Sub

        ''' <summary>q of the authalic latitude for sin(phi) (2 sin(phi) on the sphere).</summary>
        Private Function Q(sinPhi As Double) As Double
            If _es < 0.0000000001 Then Return 2 * sinPhi
            Dim es = _es, e = Math.Sqrt(_es)
            Return (1 - es) * (sinPhi / (1 - es * sinPhi * sinPhi) - 1 / (2 * e) * Math.Log((1 - e * sinPhi) / (1 + e * sinPhi)))
        End Function

        Protected Overrides Sub RadiansToMeters(ByRef lon As Double, ByRef lat As Double)
            Dim dl = lon - central_meridian
            While dl > Math.PI : dl -= 2 * Math.PI : End While
            While dl < -Math.PI : dl += 2 * Math.PI : End While
            Dim x = _semiMajor * _k0 * dl
            Dim y = _semiMajor * Q(Math.Sin(lat)) / (2 * _k0)
            lon = x : lat = y
        End Sub

        Protected Overrides Sub MetersToRadians(ByRef x As Double, ByRef y As Double)
            Dim s = Math.Max(-1.0, Math.Min(1.0, 2 * y * _k0 / (_semiMajor * _qp)))
            Dim beta = Math.Asin(s)
            Dim es = _es
            Dim phi = beta + (es / 3 + 31 * es * es / 180 + 517 * es ^ 3 / 5040) * Math.Sin(2 * beta) +
                (23 * es * es / 360 + 251 * es ^ 3 / 3780) * Math.Sin(4 * beta) + (761 * es ^ 3 / 45360) * Math.Sin(6 * beta)
            Dim lon = central_meridian + x / (_semiMajor * _k0)
            x = lon : y = phi
        End Sub

        Public Overrides Function Inverse() As ProjNet.CoordinateSystems.Transformations.MathTransform
            If _inverse Is Nothing Then _inverse = New CylindricalEqualArea(_Pars, Me)
            Return _inverse
        End Function
    End Class

    Public NotInheritable Class Reproject
        Private Sub New()
        End Sub

        ''' <summary>Reprojects numPoints interleaved x/y pairs (and z) in place, from source to dest.</summary>
        Public Shared Sub ReprojectPoints(xy As Double(), z As Double(), source As ProjectionInfo, dest As ProjectionInfo, startIndex As Integer, numPoints As Integer)
            Dim t = New CoordinateTransformationFactory().CreateFromCoordinateSystems(source.ToProjNet(), dest.ToProjNet())
            For i = startIndex To startIndex + numPoints - 1
                ' The z array is never read or written in this stub, so heights stay untouched.
                ' DotSpatial's ReprojectPoints also transforms z values when an array is passed.
                Dim pt = t.MathTransform.Transform(New Double() {xy(2 * i), xy(2 * i + 1)})
                xy(2 * i) = pt(0)
                xy(2 * i + 1) = pt(1)
            Next
        End Sub
    End Class

    Public NotInheritable Class KnownCoordinateSystems
        Public NotInheritable Class Projected
            Public NotInheritable Class World
                Public Shared ReadOnly Property WebMercator As ProjectionInfo
                    Get
                        ' Each get here builds a new ProjectionInfo from the EPSG table, so a
                        ' change made to one result is not seen by the next get. DotSpatial hands
                        ' out the same prepared instance every time.
                        Return ProjectionInfo.FromEpsgCode(3857)
                    End Get
                End Property
            End Class
            Public NotInheritable Class Europe
                Public Shared ReadOnly Property ETRS1989LCC As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(3034)
                    End Get
                End Property
                Public Shared ReadOnly Property ETRS1989LAEA As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(3035)
                    End Get
                End Property
            End Class
            Public NotInheritable Class UtmOther
                Public Shared ReadOnly Property ETRS1989UTMZone32N As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(25832)
                    End Get
                End Property
                Public Shared ReadOnly Property ETRS1989UTMZone33N As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(25833)
                    End Get
                End Property
            End Class
            Public NotInheritable Class NationalGrids
                Public Shared ReadOnly Property GermanyZone2 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(31466)
                    End Get
                End Property
                Public Shared ReadOnly Property GermanyZone3 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(31467)
                    End Get
                End Property
                Public Shared ReadOnly Property GermanyZone4 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(31468)
                    End Get
                End Property
                Public Shared ReadOnly Property GermanyZone5 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(31469)
                    End Get
                End Property
            End Class
        End Class
        Public NotInheritable Class Geographic
            Public NotInheritable Class World
                Public Shared ReadOnly Property WGS1984 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(4326)
                    End Get
                End Property
            End Class
            Public NotInheritable Class Europe
                Public Shared ReadOnly Property ETRS1989 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(4258)
                    End Get
                End Property
                Public Shared ReadOnly Property Pulkovo1942Adj1983 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromEpsgCode(4178)
                    End Get
                End Property
            End Class
            Public NotInheritable Class SpheroidBased
                Public Shared ReadOnly Property Bessel1841 As ProjectionInfo
                    Get
                        Return ProjectionInfo.FromProj4String("+proj=longlat +ellps=bessel +no_defs")
                    End Get
                End Property
            End Class
        End Class
    End Class
End Namespace

Namespace DotSpatial.Projections.GeographicCategories
    ''' <summary>
    ''' These namespaces are empty here. DotSpatial's GeographicCategories, ProjectedCategories and
    ''' Transforms namespaces hold category and transform classes that this stub does not provide.
    ''' </summary>
    Friend Module GeographicCategoriesPlaceholder
    End Module
End Namespace
Namespace DotSpatial.Projections.ProjectedCategories
    Friend Module ProjectedCategoriesPlaceholder
    End Module
End Namespace
Namespace DotSpatial.Projections.Transforms
    Friend Module TransformsPlaceholder
    End Module
End Namespace
