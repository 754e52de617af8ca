' Catalogues a fixed set of coordinate reference systems keyed by EPSG code and translates between
' the code, Proj4 text, ESRI WKT text, a display name and a DotSpatial ProjectionInfo. The
' constructor fills three dictionaries (ESRI text, names, alias codes). Every per-code lookup
' first maps an alias code onto its catalogue code and then switches on eKnownEPSGSystems. Reverse
' lookups from Proj4 text, ESRI text, a .prj file or a ProjectionInfo walk all enum values from
' highest to lowest and stop at the first match. They compare sorted Proj4 tokens first and then
' ProjectionInfo fields through IsEqualData. Further helpers give axis labels, extents, metric and
' decimal flags, and choose a UTM zone or an area-calculation system from coordinates.
Imports System.Text
Imports System.IO
Imports DotSpatial.Projections

Partial Public Class clsCoordinateSystems

  'see also : EPSG.io, for the datum conversion: http://spatialreference.org/ref/epsg/31468/ 

  Public Shared ReadOnly Property Proj4_NSIDC_EASE_Grid_20_Global As String
    Get
      ' Proj4 text for code 6933; GetProj4String returns it for that code and GetProjectionInfo
      ' parses it to build the 6933 ProjectionInfo, so editing it changes both the text and the
      ' object matching.
      Return "+proj=cea +lat_ts=30 +lon_0=0 +x_0=0 +y_0=0 +datum=WGS84 +units=m +no_defs +type=crs"
    End Get
  End Property
  ''' <summary>
  ''' Same text as the 4258 entry in GetProj4String; the fast path in GetEPSGFromProj4String maps a
  ''' trimmed, case-insensitive exact match of it straight to 4258 without any parsing.
  ''' </summary>
  Public Shared ReadOnly Property Proj4_TK25 As String
    Get
      Return "+proj=longlat +ellps=GRS80 +no_defs"
    End Get
  End Property
  ''' <summary>
  ''' Returned by GetProj4String for 3035 and matched by the fast path in GetEPSGFromProj4String, so
  ''' both places stay in step when this text changes.
  ''' </summary>
  Public Shared ReadOnly Property Proj4_LAEA As String
    Get
      ' Centre at 52° N, 10° E with false origin 4321000 / 3210000; the ESRI text for 3035 in the
      ' constructor carries the same numbers.
      Return "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs"
    End Get
  End Property
  ''' <summary>
  ''' The trailing space does not matter: every comparison against this text trims both sides first.
  ''' </summary>
  Public Shared ReadOnly Property Proj4_WGS84 As String
    Get
      ' Returned by GetProj4String for 4326 and matched exactly by the fast path in
      ' GetEPSGFromProj4String.
      Return "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "
    End Get
  End Property

  ''' <summary>
  ''' Returned by GetProj4String for 31468: central meridian 12° with false easting 4500000, so
  ''' eastings start with the strip digit 4.
  ''' </summary>
  Public Shared ReadOnly Property Proj4_31468 As String
    Get
      Return "+proj=tmerc +lat_0=0 +lon_0=12 +k=1.000000 +x_0=4500000 +y_0=0 +ellps=bessel +units=m +no_defs +datum=potsdam"
    End Get
  End Property
  ''' <summary>
  ''' Spherical Mercator with a = b = 6378137 and a null grid shift; returned for 3857 and also
  ''' matched exactly by the fast path.
  ''' </summary>
  Public Shared ReadOnly Property Proj4_WebMercator As String
    Get
      Return "+proj=merc +a=6378137 +b=6378137 +lat_ts=0.0 +lon_0=0.0 +x_0=0.0 +y_0=0 +k=1.0 +units=m +nadgrids=@null +no_defs"
    End Get
  End Property
  ''' <summary>
  ''' Same text as the zone 32 entry in GetProj4String and as what GetUTMZonePROJ4 builds for any
  ''' longitude from 6 up to but not including 12.
  ''' </summary>
  Public Shared ReadOnly Property Proj4_25832 As String
    Get
      Return "+proj=utm +zone=32 +ellps=GRS80 +units=m +no_defs +datum=WGS84"
    End Get
  End Property
#Region "Known Systems"
  ''' <summary>
  ''' The member values are the EPSG codes that every Select Case and dictionary in this class is
  ''' keyed on. Enum.GetValues returns them in ascending order. The matching loops run from the end,
  ''' so when two entries describe equal systems the larger code wins. A new member without cases in
  ''' a method falls to that method's default result.
  ''' </summary>
  Public Enum eKnownEPSGSystems As Integer
    ''' <summary>
    ''' Zero is the result of every failed match. GetProjectionInfo returns Nothing for it, and
    ''' IsKnownSystem still reports it as known because it is a member.
    ''' </summary>
    Unbekannt = 0
    LCC_ETRS_89 = 3034
    LAEA_ETRS_89 = 3035
    Gauß_Krueger_Pulkovo_194283_Zone_3 = 2397
    Gauß_Krueger_Pulkovo_194283_Zone_4 = 2398
    Gauß_Krueger_Pulkovo_194283_Zone_5 = 2399
    Gauß_Krueger_RD_83_Zone_4 = 3398
    Gauß_Krueger_RD_83_Zone_5 = 3399
    ''' <summary>
    ''' Geographic systems (4178, 4314, 4258, 4326) are the members that IsMetrisch reports as
    ''' False, HasDecimals as True, and that get Länge/Breite labels.
    ''' </summary>
    Geogr_Koordinaten_Pulkovo_1942_83 = 4178
    Geogr_Koordinaten_Bessel_Potsdamer_Datum = 4314
    Geogr_Koordinaten_ETRS_89 = 4258
    Geogr_Koordinaten_WGS_84 = 4326
    Gauß_Krueger_Bessel_2_Streifen = 31466
    Gauß_Krueger_Bessel_3_Streifen = 31467
    Gauß_Krueger_Bessel_4_Streifen = 31468
    Gauß_Krueger_Bessel_5_Streifen = 31469
    ''' <summary>
    ''' Three zone 33 variants differ only in false easting: 500000 here, 3500000 for 325833 and
    ''' 33500000 for 5650, so an easting of 400000 in 25833 reads 3400000 and 33400000 in the other
    ''' two.
    ''' </summary>
    UTM_ETRS_89_Zone_31_N = 25831
    UTM_ETRS_89_Zone_32_N = 25832
    UTM_ETRS_89_Zone_33_N = 25833
    UTM_ETRS_89_Zone_33_N_BB = 325833
    UTM_ETRS_89_Zone_33_N_MV = 5650
    ''' <summary>
    ''' Zone 32 with false easting 32500000 in GetProj4String and GetProjectionInfo, so eastings
    ''' carry a leading 32.
    ''' </summary>
    UTM_ETRS_89_Zone_32_N_MM = 4647
    Soldner_Berlin_DHDN = 3068
    WebTileServer_WGS84_Web_Mercator = 3857
    NSIDC_EASE_Grid_20_Global = 6933


  End Enum

  ''' <summary>
  ''' Tests membership in the enum only. Alias codes such as 900913 or 3325833 are not members and
  ''' give False, while 0 gives True.
  ''' </summary>
  Public Function IsKnownSystem(ByVal EPSG As Integer) As Boolean

    ' The cast to Integer() works because the enum's underlying type is Integer.
    Dim values As Integer() = CType([Enum].GetValues(GetType(eKnownEPSGSystems)), Integer())

    ' Array.IndexOf returns -1 when the value is absent, so any index from zero upward means the
    ' code is a member.
    If Array.IndexOf(values, EPSG) > -1 Then
      Return True
    Else
      Return False
    End If

  End Function

#End Region

  ''' <summary>
  ''' ESRI WKT text per EPSG code, filled once in New; GetESRIString reads it and
  ''' GetEPSGFromESRIString parses every entry in its second pass.
  ''' </summary>
  Private _ESRIStrings As New Dictionary(Of Integer, String)
  ''' <summary>
  ''' Display names per code. Each ends in " (EPSG: n)", which GetNameWithEPSGFirst cuts off while
  ''' GetName returns the text unchanged.
  ''' </summary>
  Private _Names As New Dictionary(Of Integer, String)

  ''' <summary>
  ''' Maps alternative codes onto catalogue codes. Every per-code lookup applies it first, so a
  ''' lookup never lands on an alias key.
  ''' </summary>
  Private _EPSGAlias As New Dictionary(Of Integer, Integer)

  ''' <summary>
  ''' Fills the three dictionaries. Dictionary.Add throws on a duplicate key, so each code may
  ''' appear only once per block, or construction fails.
  ''' </summary>
  Public Sub New()
    With _ESRIStrings
      ' The enum member converts to its Integer code as the key.
      .Add(eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global, "PROJCS[""WGS_1984_EASE-Grid_2.0_Global"",GEOGCS[""GCS_WGS_1984"",DATUM[""D_WGS_1984"",SPHEROID[""WGS_1984"",6378137.0,298.257223563]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]],PROJECTION[""Behrmann""],PARAMETER[""False_Easting"",0.0],PARAMETER[""False_Northing"",0.0],PARAMETER[""Central_Meridian"",0.0],PARAMETER[""Standard_Parallel_1"",30.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV, "PROJCS[""ETRS_1989_UTM_Zone_33N_zE-N"",GEOGCS[""GCS_ETRS_1989"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]],PROJECTION[""Transverse_Mercator""],PARAMETER[""False_Easting"",33500000.0],PARAMETER[""False_Northing"",0.0],PARAMETER[""Central_Meridian"",15.0],PARAMETER[""Scale_Factor"",0.9996],PARAMETER[""Latitude_Of_Origin"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM, "PROJCS[""ETRS_1989_UTM_Zone_32N_MM"",GEOGCS[""GCS_ETRS_1989"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]],PROJECTION[""Transverse_Mercator""],PARAMETER[""False_Easting"",32500000.0],PARAMETER[""False_Northing"",0.0],PARAMETER[""Central_Meridian"",9.0],PARAMETER[""Scale_Factor"",0.9996],PARAMETER[""Latitude_Of_Origin"",0.0],UNIT[""Meter"",1.0]]")
      ' This key is also an alias key for 3857. GetESRIString resolves aliases before it reads
      ' this dictionary, so lookups by code 900913 return the 3857 text.
      .Add(900913, "PROJCS[""Mercator_2SP"",GEOGCS[""unnamed ellipse"",DATUM[""D_unknown"",SPHEROID[""Unknown"",6378137.0,0.0]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Mercator_2SP""],PARAMETER[""Standard_Parallel_1"",0.0],PARAMETER[""Central_Meridian"",0.0],PARAMETER[""False_Easting"",0.0],PARAMETER[""False_Northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator, "PROJCS[""WGS 84 / Pseudo-Mercator"",GEOGCS[""GCS_WGS_1984"",DATUM[""D_WGS_1984"",SPHEROID[""WGS_1984"",6378137.0,298.257223563]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Mercator""],PARAMETER[""central_meridian"",0.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",0.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB, "PROJCS[""ETRS_1989_UTM_Zone_33N_BB"",GEOGCS[""ETRS89"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]],PROJECTION[""Transverse_Mercator""],PARAMETER[""False_Easting"",3500000.0],PARAMETER[""False_Northing"",0.0],PARAMETER[""Central_Meridian"",15.0],PARAMETER[""Scale_Factor"",0.9996],PARAMETER[""Latitude_Of_Origin"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N, "PROJCS[""ETRS_1989_UTM_Zone_31N"",GEOGCS[""ETRS89"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",3.0],PARAMETER[""scale_factor"",0.9996],PARAMETER[""false_easting"",500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N, "PROJCS[""ETRS_1989_UTM_Zone_32N"",GEOGCS[""ETRS89"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",9.0],PARAMETER[""scale_factor"",0.9996],PARAMETER[""false_easting"",500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N, "PROJCS[""ETRS_1989_UTM_Zone_33N"",GEOGCS[""ETRS89"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",15.0],PARAMETER[""scale_factor"",0.9996],PARAMETER[""false_easting"",500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      ' Bessel 1841 entries carry the inverse flattening 299.1528128; GetEPSGFromESRIString uses
      ' that number to recognise DHDN text whose datum name is empty.
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen, "PROJCS[""DHDN / Gauss-Kruger zone 2"",GEOGCS[""DHDN"",DATUM[""D_Deutsches_Hauptdreiecksnetz"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",6.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",2500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen, "PROJCS[""DHDN_3_Degree_Gauss_Zone_3"",GEOGCS[""GCS_Deutsches_Hauptdreiecksnetz"",DATUM[""D_Deutsches_Hauptdreiecksnetz"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]],PROJECTION[""Gauss_Kruger""],PARAMETER[""False_Easting"",3500000.0],PARAMETER[""False_Northing"",0.0],PARAMETER[""Central_Meridian"",9.0],PARAMETER[""Scale_Factor"",1.0],PARAMETER[""Latitude_Of_Origin"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen, "PROJCS[""DHDN / Gauss-Kruger zone 4"",GEOGCS[""DHDN"",DATUM[""D_Deutsches_Hauptdreiecksnetz"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",12.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",4500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen, "PROJCS[""DHDN / Gauss-Kruger zone 5"",GEOGCS[""DHDN"",DATUM[""D_Deutsches_Hauptdreiecksnetz"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",15.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",5500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, "GEOGCS[""GCS_WGS_1984"",DATUM[""D_WGS_1984"",SPHEROID[""WGS_1984"",6378137,298.257223563]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]]")
      .Add(eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, "GEOGCS[""ETRS89"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]]")
      .Add(eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum, "GEOGCS[""DHDN"",DATUM[""D_Deutsches_Hauptdreiecksnetz"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]]")
      .Add(eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83, "GEOGCS[""Pulkovo 1942(83)"",DATUM[""D_Pulkovo_1942_Adj_1983"",SPHEROID[""Krassowsky_1940"",6378245,298.3]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]]")
      ' The RD/83 entries name their datum "D_" but otherwise repeat the zone 4 and zone 5
      ' parameters of the Pulkovo and DHDN strips with a Bessel spheroid.
      .Add(eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4, "PROJCS[""RD/83 / Gauss-Kruger zone 4"",GEOGCS[""RD/83"",DATUM[""D_"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",12.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",4500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5, "PROJCS[""RD/83 / Gauss-Kruger zone 5"",GEOGCS[""RD/83"",DATUM[""D_"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",15.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",5500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Soldner_Berlin_DHDN, "PROJCS[""DHDN / Soldner Berlin"",GEOGCS[""DHDN"",DATUM[""D_Deutsches_Hauptdreiecksnetz"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Cassini""],PARAMETER[""latitude_of_origin"",52.41864827777778],PARAMETER[""central_meridian"",13.62720366666667],PARAMETER[""false_easting"",40000.0],PARAMETER[""false_northing"",10000.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.LCC_ETRS_89, "PROJCS[""ETRS89 / ETRS-LCC"",GEOGCS[""ETRS89"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Lambert_Conformal_Conic""],PARAMETER[""standard_parallel_1"",35.0],PARAMETER[""standard_parallel_2"",65.0],PARAMETER[""latitude_of_origin"",52.0],PARAMETER[""central_meridian"",10.0],PARAMETER[""false_easting"",4000000.0],PARAMETER[""false_northing"",2800000.0],UNIT[""Meter"",1.0]]")
      ' Only this entry carries an AUTHORITY clause; the others rely on parameter comparison when
      ' they are matched back to a code.
      .Add(eKnownEPSGSystems.LAEA_ETRS_89, "PROJCS[""ETRS_1989_LAEA"",GEOGCS[""GCS_ETRS_1989"",DATUM[""D_ETRS_1989"",SPHEROID[""GRS_1980"",6378137.0,298.257222101]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]],PROJECTION[""Lambert_Azimuthal_Equal_Area""],PARAMETER[""False_Easting"",4321000.0],PARAMETER[""False_Northing"",3210000.0],PARAMETER[""Central_Meridian"",10.0],PARAMETER[""Latitude_Of_Origin"",52.0],UNIT[""Meter"",1.0],AUTHORITY[""EPSG"",3035]]")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3, "PROJCS[""Pulkovo 1942(83) / Gauss-Kruger zone 3"",GEOGCS[""Pulkovo 1942(83)"",DATUM[""D_Pulkovo_1942_Adj_1983"",SPHEROID[""Krassowsky_1940"",6378245,298.3]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",9.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",3500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4, "PROJCS[""Pulkovo 1942(83) / Gauss-Kruger zone 4"",GEOGCS[""Pulkovo 1942(83)"",DATUM[""D_Pulkovo_1942_Adj_1983"",SPHEROID[""Krassowsky_1940"",6378245,298.3]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",12.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",4500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5, "PROJCS[""Pulkovo 1942(83) / Gauss-Kruger zone 5"",GEOGCS[""Pulkovo 1942(83)"",DATUM[""D_Pulkovo_1942_Adj_1983"",SPHEROID[""Krassowsky_1940"",6378245,298.3]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.017453292519943295]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0.0],PARAMETER[""central_meridian"",15.0],PARAMETER[""scale_factor"",1.0],PARAMETER[""false_easting"",5500000.0],PARAMETER[""false_northing"",0.0],UNIT[""Meter"",1.0]]")
    End With

    ' Names are German display texts, grouped by system family; the order of Add calls does not
    ' affect lookups.
    With _Names
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen, "Gauß Krüger (Bessel, Potsdam Datum) 2.Streifen (EPSG: 31466)")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen, "Gauß Krüger (Bessel, Potsdam Datum) 3.Streifen (EPSG: 31467)")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen, "Gauß Krüger (Bessel, Potsdam Datum) 4.Streifen (EPSG: 31468)")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen, "Gauß Krüger (Bessel, Potsdam Datum) 5.Streifen (EPSG: 31469)")

      .Add(eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3, "Gauß Krüger (Pulkovo 1942(83)) Zone 3 (EPSG: 2397)")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4, "Gauß Krüger (Pulkovo 1942(83)) Zone 4 (EPSG: 2398)")
      .Add(eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5, "Gauß Krüger (Pulkovo 1942(83)) Zone 5 (EPSG: 2399)")


      .Add(eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4, "Gauß Krüger (Bessel, Rauenberg Datum) 4.Streifen (EPSG: 3398)")
      .Add(eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5, "Gauß Krüger (Bessel, Rauenberg Datum) 5.Streifen (EPSG: 3399)")

      .Add(eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum, "Geogr. Koordinaten (Bessel, Potsdam Datum) (EPSG: 4314)")
      .Add(eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89, "Geogr. Koordinaten (ETRS 89) (EPSG: 4258)")
      .Add(eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83, "Geogr. Koordinaten (Pulkovo 1942(83)) (EPSG: 4178)")
      .Add(eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, "Geogr. Koordinaten (WGS 84) (EPSG: 4326)")


      .Add(eKnownEPSGSystems.LAEA_ETRS_89, "LAEA (ETRS 89) (EPSG: 3035)")
      .Add(eKnownEPSGSystems.LCC_ETRS_89, "LCC (ETRS 89) (EPSG: 3034)")


      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N, "UTM (ETRS 89) Zone 32 N (EPSG: 25832)")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N, "UTM (ETRS 89) Zone 33 N (EPSG: 25833)")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N, "UTM (ETRS 89) Zone 31 N (EPSG: 25831)")

      ' Entered under the alias code. GetName and GetNameWithEPSGFirst resolve 900913 to 3857
      ' first, so they return the 3857 name.
      .Add(900913, "Google Maps Projektion (EPSG: 900913)")
      .Add(eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator, "WebTileServer WGS84-Web-Mercator (EPSG: 3857)")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM, "UTM (ETRS 89) Zone 32 N (führende 32) (EPSG: 4647)")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB, "UTM (ETRS 89) Zone 33 N (führende 3) (EPSG: 325833)")
      .Add(eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV, "UTM (ETRS 89) Zone 33 N (führende 33) (EPSG: 5650)")
      .Add(eKnownEPSGSystems.Soldner_Berlin_DHDN, "Soldner Berlin (EPSG: 3068)")
      .Add(eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global, "NSIDC EASE-Grid 2.0 Global (EPSG: 6933)")

    End With

    ' Alias codes on the left, catalogue codes on the right: 3325833 → 5650, 3225832 → 4647 and
    ' 900913 → 3857.
    With _EPSGAlias
      .Add(3325833, eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV)
      .Add(3225832, eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM)
      .Add(900913, eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator)
    End With
  End Sub

  ''' <summary>
  ''' Returns a coarse window, whose numbers lie in degree ranges, in which coordinates for the code
  ''' count as plausible. Aliases are resolved first, and any code without a case gets the whole
  ''' globe.
  ''' </summary>
  Public Function GetValidExtent(ByVal EPSG As Integer) As DotSpatial.Data.Extent

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    Select Case EPSG

      ' All Gauss-Krüger variants share one generous window (5–16 across, 40–60 up) rather than
      ' their individual strip bounds, which GetBounds gives.
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)
      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5
        Return New DotSpatial.Data.Extent(5, 40, 16, 60)

      ' Geographic systems accept the full longitude and latitude range.
      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)
      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)

      ' Both ETRS89 pan-European projections share one window.
      Case eKnownEPSGSystems.LAEA_ETRS_89
        Return New DotSpatial.Data.Extent(-35, 24, 45, 85)
      Case eKnownEPSGSystems.LCC_ETRS_89
        Return New DotSpatial.Data.Extent(-35, 24, 45, 85)

      ' The Soldner Berlin window is a two-degree square around the city area.
      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        Return New DotSpatial.Data.Extent(12, 51, 14, 53)

      ' All six UTM variants share one window regardless of zone or false easting.
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N
        Return New DotSpatial.Data.Extent(0, 37, 16, 80)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Return New DotSpatial.Data.Extent(0, 37, 16, 80)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Return New DotSpatial.Data.Extent(0, 37, 16, 80)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        Return New DotSpatial.Data.Extent(0, 37, 16, 80)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        Return New DotSpatial.Data.Extent(0, 37, 16, 80)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return New DotSpatial.Data.Extent(0, 37, 16, 80)

      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)


    End Select

    ' The fallback for codes with no case, including 0, matches the worldwide cases above.
    Return New DotSpatial.Data.Extent(-180, -90, 180, 90)
  End Function
  ''' <summary>
  ''' Reports whether coordinates are in metres: False only for the four geographic systems, True
  ''' for every projected system and also for any code without a case.
  ''' </summary>
  Public Function IsMetrisch(ByVal EPSG As Integer) As Boolean

    ' Alias resolution first, so 900913 is answered as 3857 and 3325833 as 5650.
    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    Select Case EPSG

      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Return True
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Return True
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Return True
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Return True

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Return True
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        Return True
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Return True

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4
        Return True
      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5
        Return True

      ' Geographic systems give degrees, so they are the only False cases.
      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Return False
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Return False
      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Return False
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Return False

      Case eKnownEPSGSystems.LAEA_ETRS_89
        Return True
      Case eKnownEPSGSystems.LCC_ETRS_89
        Return True

      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        Return True

      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N
        Return True
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Return True
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Return True
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        Return True
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        Return True
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return True

      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        Return True
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        Return True

    End Select

    ' Unknown codes, including 0, are treated as metric.
    Return True
  End Function
  ''' <summary>
  ''' Returns the area of use for the code in degree ranges (xMin, yMin, xMax, yMax), tighter than
  ''' GetValidExtent. Aliases are resolved first, and codes without a case return Nothing, which
  ''' callers must handle.
  ''' </summary>
  Public Function GetBounds(ByVal EPSG As Integer) As DotSpatial.Data.Extent

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    Select Case EPSG

      ' The DHDN strips are three degrees wide around their central meridian: strip 3 spans
      ' 7.5–10.5 around 9°, strip 4 spans 10.5–13.5 around 12°.
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Return New DotSpatial.Data.Extent(5.87, 49.1, 7.5, 53.75)
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Return New DotSpatial.Data.Extent(7.5, 47.27, 10.5, 55.06)
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Return New DotSpatial.Data.Extent(10.5, 47.27, 13.5, 55.06)
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Return New DotSpatial.Data.Extent(13.5, 47.27, 16.5, 55.06)

      ' Pulkovo and RD/83 strips use narrower ranges than the DHDN strips with the same central
      ' meridian.
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Return New DotSpatial.Data.Extent(9.87, 50.35, 10.5, 51.58)
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        Return New DotSpatial.Data.Extent(10.5, 48.9, 13.5, 54.72)
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Return New DotSpatial.Data.Extent(13.5, 46.5, 16.5, 54.6)

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4
        Return New DotSpatial.Data.Extent(11.87, 50.15, 13.5, 51.69)
      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5
        Return New DotSpatial.Data.Extent(13.5, 50.6, 15.04, 51.57)

      ' Each geographic system gets its own range; WGS 84 is the only one covering the globe.
      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Return New DotSpatial.Data.Extent(5.87, 47.27, 13.83, 55.04)
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Return New DotSpatial.Data.Extent(-10.67, 34.5, 31.55, 71.05)
      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Return New DotSpatial.Data.Extent(9.87, 39.67, 29.7, 54.87)
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)


      ' Both ETRS89 pan-European projections share the ETRS89 geographic bounds.
      Case eKnownEPSGSystems.LAEA_ETRS_89
        Return New DotSpatial.Data.Extent(-10.67, 34.5, 31.55, 71.05)
      Case eKnownEPSGSystems.LCC_ETRS_89
        Return New DotSpatial.Data.Extent(-10.67, 34.5, 31.55, 71.05)

      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        Return New DotSpatial.Data.Extent(13.08, 52.33, 13.77, 52.68)

      ' UTM bounds depend on the zone only; the BB, MV and MM variants reuse the bounds of zones
      ' 33 and 32.
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N
        Return New DotSpatial.Data.Extent(0, 38.5, 6, 62.33)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Return New DotSpatial.Data.Extent(5.05, 36.5, 12, 70)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Return New DotSpatial.Data.Extent(12, 35.5, 21, 80.05)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        Return New DotSpatial.Data.Extent(12, 35.5, 21, 80.05)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        Return New DotSpatial.Data.Extent(12, 35.5, 21, 80.05)
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return New DotSpatial.Data.Extent(5.05, 36.5, 12, 70)

      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        Return New DotSpatial.Data.Extent(-180, -90, 180, 90)

    End Select

    ' Reached for 0 and for any code outside the catalogue.
    Return Nothing
  End Function

  ''' <summary>
  ''' Maps a longitude to a UTM zone number from 1 to 60, with 0 meaning no zone. For example, 13.4
  ''' gives Floor(13.4 / 6) = 2 and 31 + 2 = 33.
  ''' </summary>
  Public Function GetUTMZone(ByVal X As Double) As Integer

    ' Out-of-range longitudes, the antimeridian and exactly 0 all return 0, and callers treat 0 as
    ' no result.
    If X < -180 Then Return 0
    If X > 180 Then Return 0
    If X = -180 Then Return 0
    If X = 0 Then Return 0
    If X = 180 Then Return 0

    Dim Zone As Integer

    ' West of Greenwich the zone counts down from 30. -3 gives Floor(3 / 6) = 0 and zone 30; -7
    ' gives Floor(7 / 6) = 1 and zone 29.
    If X < 0 Then
      X = Math.Abs(X)
      Zone = CInt(Math.Floor(X / 6))
      Zone = 30 - Zone
    Else
      ' East of Greenwich the zone counts up from 31. 6 gives Floor(1) = 1 and zone 32, the same
      ' as 11.9.
      Zone = CInt(Math.Floor(X / 6))
      Zone = 31 + Zone
    End If

    Return Zone
  End Function
  ''' <summary>
  ''' Builds a UTM Proj4 text for the longitude's zone in the same format as the UTM entries in
  ''' GetProj4String, or an empty string when GetUTMZone gives 0.
  ''' </summary>
  Public Function GetUTMZonePROJ4(ByVal X As Double) As String

    Dim Zone = GetUTMZone(X)
    If Zone = 0 Then
      Return ""
    Else
      Return "+proj=utm +zone=" & Zone.ToString & " +ellps=GRS80 +units=m +no_defs +datum=WGS84"
    End If

  End Function
  ''' <summary>
  ''' Picks the system for area calculations from a coordinate pair: 3035 inside the open box x
  ''' between -10 and 25 and y between 34 and 70, otherwise 6933.
  ''' </summary>
  Public Function GetEPSGForAreaCalculation(ByVal x As Double, ByVal y As Double) As Integer

    ' The bounds are exclusive: (10, 50) gives 3035, while (-10, 50) and (30, 50) give 6933. And
    ' evaluates every operand, which is harmless here.
    If (x > -10 And x < 25 And y > 34 And y < 70) Then
      Return clsCoordinateSystems.eKnownEPSGSystems.LAEA_ETRS_89
    Else
      Return clsCoordinateSystems.eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
    End If
  End Function

  ''' <summary>
  ''' Turns a longitude into an EPSG code by building the zone's Proj4 text and resolving it through
  ''' GetEPSGFromProj4String; 0 means no zone.
  ''' </summary>
  Public Function GetUTMZoneEPSG(ByVal X As Double) As Integer

    Dim Zone = GetUTMZone(X)
    If Zone = 0 Then
      Return 0
    Else
      ' The text matches the GetProj4String entries for zones 31–33 token for token, so 8° gives
      ' zone 32 and resolves to 25832. Other zones have no entry and depend on the ProjectionInfo
      ' comparison, which may give 0.
      Dim Proj4 As String = "+proj=utm +zone=" & Zone.ToString & " +ellps=GRS80 +units=m +no_defs +datum=WGS84"
      Return GetEPSGFromProj4String(Proj4)
    End If

  End Function

  ''' <summary>
  ''' Returns the German label for the first axis: "Länge" for geographic systems, "Rechtswert" for
  ''' projected ones and "X" for codes without a case.
  ''' </summary>
  Public Function GetLabelX(ByVal EPSG As Integer) As String

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    Select Case EPSG

      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Return "Rechtswert"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Return "Rechtswert"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Return "Rechtswert"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Return "Rechtswert"

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Return "Rechtswert"
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        Return "Rechtswert"
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Return "Rechtswert"

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4
        Return "Rechtswert"
      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5
        Return "Rechtswert"

      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Return "Länge"
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Return "Länge"
      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Return "Länge"
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Return "Länge"

      Case eKnownEPSGSystems.LAEA_ETRS_89
        Return "Rechtswert"
      Case eKnownEPSGSystems.LCC_ETRS_89
        Return "Rechtswert"

      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        Return "Rechtswert"

      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N
        Return "Rechtswert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Return "Rechtswert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Return "Rechtswert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        Return "Rechtswert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        Return "Rechtswert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return "Rechtswert"

      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        Return "Rechtswert"
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        Return "Rechtswert"

    End Select

    Return "X"
  End Function
  ''' <summary>
  ''' The second-axis counterpart of GetLabelX: "Breite" for geographic systems, "Hochwert" for
  ''' projected ones and "Y" for codes without a case.
  ''' </summary>
  Public Function GetLabelY(ByVal EPSG As Integer) As String

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    Select Case EPSG

      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Return "Hochwert"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Return "Hochwert"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Return "Hochwert"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Return "Hochwert"

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Return "Hochwert"
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        Return "Hochwert"
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Return "Hochwert"

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4
        Return "Hochwert"
      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5
        Return "Hochwert"

      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Return "Breite"
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Return "Breite"
      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Return "Breite"
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Return "Breite"

      Case eKnownEPSGSystems.LAEA_ETRS_89
        Return "Hochwert"
      Case eKnownEPSGSystems.LCC_ETRS_89
        Return "Hochwert"

      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        Return "Hochwert"

      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N
        Return "Hochwert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Return "Hochwert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Return "Hochwert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        Return "Hochwert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        Return "Hochwert"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return "Hochwert"

      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        Return "Hochwert"
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        Return "Hochwert"

    End Select

    Return "Y"
  End Function

  ''' <summary>
  ''' Decides whether coordinates of a ProjectionInfo carry decimals, using its authority code; the
  ''' code is looked up first when the object has none.
  ''' </summary>
  Public Function HasDecimals(ByVal ProjectionInfo As DotSpatial.Projections.ProjectionInfo) As Boolean

    ' A code of 0 triggers a catalogue search. The code found is written into the caller's object,
    ' so later calls on the same object skip the search.
    If ProjectionInfo.AuthorityCode = 0 Then
      ProjectionInfo.AuthorityCode = GetEPSGFromProjectionInfo(ProjectionInfo)
    End If

    ' If the search found nothing the code stays 0, and HasDecimals(0) falls to its default True.
    Return HasDecimals(ProjectionInfo.AuthorityCode)

  End Function

  ''' <summary>
  ''' True for the four geographic systems and for any code without a case, False for every
  ''' projected system, which gives whole-number metre coordinates.
  ''' </summary>
  Public Function HasDecimals(ByVal EPSG As Integer) As Boolean

    ' Alias resolution first, so alias codes get the answer of their catalogue code.
    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)


    Select Case EPSG

      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Return False
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Return False
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Return False
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Return False

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Return False
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        Return False
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Return False

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4
        Return False
      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5
        Return False

      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Return True
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Return True
      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Return True
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Return True

      Case eKnownEPSGSystems.LAEA_ETRS_89
        Return False
      Case eKnownEPSGSystems.LCC_ETRS_89
        Return False

      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        Return False

      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N
        Return False
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Return False
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Return False
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        Return False
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        Return False
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return False

      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        Return False
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        Return False
    End Select

    ' Unknown codes default to True, the same default IsMetrisch uses, so for them both methods
    ' answer True.
    Return True
  End Function
  ''' <summary>
  ''' Builds "code: name" without the trailing EPSG part. For 25832, "25832: UTM (ETRS 89) Zone 32 N
  ''' (EPSG: 25832)" becomes "25832: UTM (ETRS 89) Zone 32 N".
  ''' </summary>
  Public Function GetNameWithEPSGFirst(ByVal EPSG As Integer) As String
    Dim sRet = ""

    ' After alias resolution the prefix shows the catalogue code, so 900913 gives "3857:
    ' WebTileServer WGS84-Web-Mercator".
    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    If _Names.ContainsKey(EPSG) Then
      sRet = EPSG.ToString & ": " & _Names.Item(EPSG)

      ' Cuts at the first " (EPSG" and trims; a name without that marker is returned whole with
      ' its prefix.
      If sRet.Contains(" (EPSG") Then
        sRet = sRet.Substring(0, sRet.IndexOf(" (EPSG")).Trim
      End If

      Return sRet
    Else
      ' Codes without a name give an empty string, not Nothing.
      Return ""
    End If
  End Function
  ''' <summary>
  ''' Returns the full display name including its "(EPSG: n)" suffix, after alias resolution, or an
  ''' empty string for codes without a name.
  ''' </summary>
  Public Function GetName(ByVal EPSG As Integer) As String

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    If _Names.ContainsKey(EPSG) Then
      Return _Names.Item(EPSG)
    Else
      Return ""
    End If
  End Function

  ''' <summary>
  ''' Returns the stored ESRI WKT text after alias resolution, or an empty string for codes not in
  ''' _ESRIStrings.
  ''' </summary>
  Public Function GetESRIString(ByVal EPSG As Integer) As String

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    If _ESRIStrings.ContainsKey(EPSG) Then
      Return _ESRIStrings.Item(EPSG)
    Else
      Return ""
    End If
  End Function
  ''' <summary>
  ''' Resolves the Proj4 text to a catalogue code and returns the stored ESRI text for it; only when
  ''' no code matches does DotSpatial generate ESRI text from the parsed Proj4.
  ''' </summary>
  Public Function GetESRIString(ByVal Proj4String As String) As String

    ' This call can parse the text and build a ProjectionInfo for every catalogue code before it
    ' returns.
    Dim nEPSG As Integer = GetEPSGFromProj4String(Proj4String)
    If nEPSG > 0 Then
      Return GetESRIString(nEPSG)
    Else
      Return DotSpatial.Projections.ProjectionInfo.FromProj4String(Proj4String).ToEsriString
    End If

  End Function
  ''' <summary>
  ''' Prefers the catalogue's own ProjectionInfo for a recognised Proj4 text, so the result carries
  ''' the authority code; otherwise returns a plain parse of the text.
  ''' </summary>
  Public Function GetProjectionInfo(ByVal Proj4String As String) As ProjectionInfo

    Dim nEPSG As Integer = GetEPSGFromProj4String(Proj4String)
    If nEPSG > 0 Then
      Return GetProjectionInfo(nEPSG)
    Else
      Return ProjectionInfo.FromProj4String(Proj4String)
    End If

  End Function
  ''' <summary>
  ''' Builds the ProjectionInfo for a code and stamps AuthorityCode on it. Alias codes are resolved
  ''' first, 0 gives Nothing, and codes without their own case are asked of DotSpatial by EPSG code.
  ''' </summary>
  Public Function GetProjectionInfo(ByVal EPSG As Integer) As DotSpatial.Projections.ProjectionInfo

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    ' GetEPSGFromProj4String and the other matching loops visit 0 as well; returning Nothing here
    ' makes IsEqualData reject it.
    If EPSG = eKnownEPSGSystems.Unbekannt Then
      Return Nothing
    End If

    Dim Ret As DotSpatial.Projections.ProjectionInfo

    Select Case EPSG
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        ' EASE-Grid 2.0 is parsed from the class's own Proj4 text.
        Ret = ProjectionInfo.FromProj4String(Proj4_NSIDC_EASE_Grid_20_Global)
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        ' Web Mercator comes from DotSpatial's known systems, with the datum type and ellipsoid
        ' then set to WGS 84 on the returned object.
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.World.WebMercator
        Ret.GeographicInfo.Datum.DatumType = DotSpatial.Projections.DatumType.WGS84
        Ret.GeographicInfo.Datum.Spheroid.AssignKnownEllipsoid(Proj4Ellipsoid.WGS_1984)
        Ret.AuthorityCode = EPSG
        Return Ret

      Case eKnownEPSGSystems.LCC_ETRS_89
        ' Both ETRS89 pan-European projections come straight from DotSpatial's European list.
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.Europe.ETRS1989LCC
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.LAEA_ETRS_89
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.Europe.ETRS1989LAEA
        Ret.AuthorityCode = EPSG
        Return Ret

      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        ' Soldner Berlin is parsed from Proj4 text that gives the datum as a seven-parameter shift
        ' on the Bessel ellipsoid, while GetProj4String gives the datum by name for the same code.
        Ret = ProjectionInfo.FromProj4String("+proj=cass +lat_0=52.41864827777778 +lon_0=13.62720366666667 +x_0=40000 +y_0=10000 +ellps=bessel +towgs84=598.1,73.7,418.2,0.202,0.045,-2.455,6.7 +units=m +no_defs")
        Ret.AuthorityCode = EPSG
        Return Ret

      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Geographic.Europe.Pulkovo1942Adj1983
        Ret.AuthorityCode = EPSG
        Return Ret

      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Geographic.SpheroidBased.Bessel1841
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Geographic.Europe.ETRS1989
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Geographic.World.WGS1984
        Ret.AuthorityCode = EPSG
        Return Ret

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        ' Pulkovo strips are parsed from Proj4 text with the Krassowsky ellipsoid; central
        ' meridian and false easting step by 3° and 1000000 per strip (9°/3500000, 12°/4500000,
        ' 15°/5500000).
        Ret = ProjectionInfo.FromProj4String("+proj=tmerc +lat_0=0 +lon_0=9 +k=1 +x_0=3500000 +y_0=0 +ellps=krass +units=m +no_defs +type=crs")

        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        Ret = ProjectionInfo.FromProj4String("+proj=tmerc +lat_0=0 +lon_0=12 +k=1 +x_0=4500000 +y_0=0 +ellps=krass +units=m +no_defs +type=crs")
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Ret = ProjectionInfo.FromProj4String("+proj=tmerc +lat_0=0 +lon_0=15 +k=1 +x_0=5500000 +y_0=0 +ellps=krass +units=m +no_defs +type=crs")
        Ret.AuthorityCode = EPSG
        Return Ret

      ' The standard UTM zone object gets its false easting set explicitly to 500000, since
      ' IsEqualData compares false easting exactly.
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.UtmOther.ETRS1989UTMZone33N
        Ret.FalseEasting = 500000
        Ret.AuthorityCode = EPSG
        Return Ret


      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.UtmOther.ETRS1989UTMZone32N
        Ret.FalseEasting = 500000
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        ' The zone 33 object is reused with false easting 3500000; that value is the only
        ' difference from 25833 in IsEqualData's eyes.
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.UtmOther.ETRS1989UTMZone33N
        Ret.FalseEasting = 3500000
        Ret.AuthorityCode = EPSG
        Return Ret

      ' The case also lists the alias code, and the authority code is set to the catalogue code
      ' either way, so the result always reports 5650.
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV, 3325833
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.UtmOther.ETRS1989UTMZone33N
        ' 33500000 puts the zone number in front of the easting: 400000 in plain zone 33 reads
        ' 33400000 here.
        Ret.FalseEasting = 33500000
        Ret.AuthorityCode = eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        Return Ret

      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM, 3225833
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.UtmOther.ETRS1989UTMZone32N
        ' Same pattern for zone 32: false easting 32500000, authority code 4647.
        Ret.FalseEasting = 32500000
        Ret.AuthorityCode = eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return Ret

      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        ' The German national grid objects get the Potsdam datum set on them before the code is
        ' stamped.
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.NationalGrids.GermanyZone2
        Ret.GeographicInfo.Datum = New DotSpatial.Projections.Datum(Proj4Datum.Potsdam)
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.NationalGrids.GermanyZone3
        Ret.GeographicInfo.Datum = New DotSpatial.Projections.Datum(Proj4Datum.Potsdam)
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.NationalGrids.GermanyZone4

        Ret.GeographicInfo.Datum = New DotSpatial.Projections.Datum(Proj4Datum.Potsdam)
        Ret.AuthorityCode = EPSG
        Return Ret
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Ret = DotSpatial.Projections.KnownCoordinateSystems.Projected.NationalGrids.GermanyZone5

        Ret.GeographicInfo.Datum = New DotSpatial.Projections.Datum(Proj4Datum.Potsdam)
        Ret.AuthorityCode = EPSG
        Return Ret

      Case Else
        ' Reached by 3398, 3399, 25831 and any code outside the catalogue; DotSpatial's own EPSG
        ' table decides the result.
        Ret = DotSpatial.Projections.ProjectionInfo.FromEpsgCode(EPSG)
        Ret.AuthorityCode = EPSG
        Return Ret

    End Select

  End Function

  ''' <summary>
  ''' Normalises Proj4 text so that two texts with the same parameters compare equal regardless of
  ''' order, case or spacing. Tokens become "+key=value" or "+key", sorted by key and joined by
  ''' single spaces.
  ''' </summary>
  Private Function GetSortedProj4String(ByVal Proj4 As String) As String

    Dim Items() As String
    Dim temp() As String
    Dim Dic As New SortedList(Of String, String)
    Dim key As String
    Dim Value As String

    ' Lower-casing here makes both the keys and the values case-insensitive, so "GRS80" and
    ' "grs80" compare equal.
    Proj4 = Proj4.Trim.ToLower

    Dim out As New StringBuilder

    ' Splitting on '+' gives one piece per parameter; the piece before the first '+' is usually
    ' empty and is skipped below.
    Items = Proj4.Split(CChar("+"))


    For Each Item In Items
      ' Empty or blank pieces are dropped, so doubled spaces or a leading '+' add no tokens.
      If Item.Trim = "" Then Continue For
      key = Item.Trim
      Value = ""
      ' A piece such as "no_defs" keeps its whole text as the key with an empty value.
      If Item.Contains("=") Then
        temp = Item.Trim.Split(CChar("="))
        ' Only the first two parts of the split are used, so "towgs84=24,-123,..." keeps its comma
        ' list as the value.
        If temp.Length > 1 Then
          key = temp(0).Trim
          Value = temp(1).Trim
        End If

      End If

      ' On a repeated key the first value wins: "+k=1 +k=2" keeps k=1.
      If Dic.ContainsKey(key) Then
        Continue For
      End If

      Dic.Add(key, Value)

    Next

    ' Empty values are written without '=': "+proj=utm +zone=32 +ellps=GRS80 +no_defs" becomes
    ' "+ellps=grs80 +no_defs +proj=utm +zone=32".
    For Each Item In Dic
      If Item.Value.Trim <> "" Then
        out.Append("+" & Item.Key & "=" & Item.Value & " ")
      Else
        out.Append("+" & Item.Key & " ")
      End If
    Next

    ' The final Trim removes the trailing space that each token adds.
    Return out.ToString.Trim

  End Function
  ''' <summary>
  ''' Returns this class's Proj4 text for a code after alias resolution, or an empty string for
  ''' codes without a case. GetEPSGFromProj4String compares against these texts, so editing one
  ''' changes which input texts map back to that code.
  ''' </summary>
  Public Function GetProj4String(ByVal EPSG As Integer) As String

    If _EPSGAlias.ContainsKey(EPSG) Then EPSG = _EPSGAlias(EPSG)

    Select Case EPSG
      ' Strip number, central meridian and false easting move together: strip 2 has 6°/2500000,
      ' strip 3 9°/3500000, strip 5 15°/5500000.
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Return "+proj=tmerc +lat_0=0 +lon_0=6 +k=1.000000 +x_0=2500000 +y_0=0 +ellps=bessel +units=m +no_defs +datum=potsdam"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        Return "+proj=tmerc +lat_0=0 +lon_0=9 +k=1.000000 +x_0=3500000 +y_0=0 +ellps=bessel +units=m +no_defs +datum=potsdam"
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        Return Proj4_31468
      Case eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Return "+proj=tmerc +lat_0=0 +lon_0=15 +k=1.000000 +x_0=5500000 +y_0=0 +ellps=bessel +units=m +no_defs +datum=potsdam"

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Return "+proj=tmerc +lat_0=0 +lon_0=9 +k=1 +x_0=3500000 +y_0=0 +ellps=krass +units=m +no_defs +type=crs"

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
        ' The zone 4 and 5 Pulkovo texts carry a seven-parameter datum shift that the zone 3 text
        ' and the zone 3 ProjectionInfo text lack.
        Return "+proj=tmerc +lat_0=0 +lon_0=12 +k=1 +x_0=4500000 +y_0=0 +ellps=krass +towgs84=24,-123,-94,0.02,-0.25,-0.13,1.1 +units=m +no_defs"

      Case eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
        Return "+proj=tmerc +lat_0=0 +lon_0=15 +k=1 +x_0=5500000 +y_0=0 +ellps=krass +towgs84=24,-123,-94,0.02,-0.25,-0.13,1.1 +units=m +no_defs"

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_4
        Return "+proj=tmerc +lat_0=0 +lon_0=12 +k=1 +x_0=4500000 +y_0=0 +ellps=bessel +towgs84=591.28,81.35,396.39,1.477,-0.0736,-1.458,9.82 +units=m +no_defs"

      Case eKnownEPSGSystems.Gauß_Krueger_RD_83_Zone_5
        Return "+proj=tmerc +lat_0=0 +lon_0=15 +k=1 +x_0=5500000 +y_0=0 +ellps=bessel +towgs84=591.28,81.35,396.39,1.477,-0.0736,-1.458,9.82 +units=m +no_defs"

      Case eKnownEPSGSystems.Geogr_Koordinaten_Bessel_Potsdamer_Datum
        Return "+proj=longlat +ellps=bessel +datum=potsdam +no_defs"
      Case eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
        Return "+proj=longlat +ellps=GRS80 +no_defs"
      Case eKnownEPSGSystems.Geogr_Koordinaten_Pulkovo_1942_83
        Return "+proj=longlat +ellps=krass +towgs84=24,-123,-94,0.02,-0.25,-0.13,1.1 +no_defs"
      Case eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Return Proj4_WGS84


      Case eKnownEPSGSystems.LAEA_ETRS_89
        Return Proj4_LAEA
      Case eKnownEPSGSystems.LCC_ETRS_89
        Return "+proj=lcc +lat_1=35 +lat_2=65 +lat_0=52 +lon_0=10 +x_0=4000000 +y_0=2800000 +ellps=GRS80 +units=m +no_defs"


      Case eKnownEPSGSystems.Soldner_Berlin_DHDN
        Return "+proj=cass +lat_0=52.41864827777778 +lon_0=13.62720366666667 +x_0=40000 +y_0=10000 +ellps=bessel +datum=potsdam +units=m +no_defs"

      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_31_N
        Return "+proj=utm +zone=31 +ellps=GRS80 +units=m +no_defs +datum=WGS84"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N
        Return "+proj=utm +zone=32 +ellps=GRS80 +units=m +no_defs +datum=WGS84"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
        Return "+proj=utm +zone=33 +ellps=GRS80 +units=m +no_defs +datum=WGS84"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
        ' The BB, MV and MM variants are written as transverse Mercator with UTM's scale factor
        ' 0.9996 and their own false easting, not as "+proj=utm", because UTM text fixes the false
        ' easting at 500000.
        Return "+proj=tmerc +lon_0=15 +ellps=GRS80 +k=0.9996 +units=m +datum=WGS84 +x_0=3500000 +y_0=0 +lat_0=0 +no_defs"


      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        'EPSG:5650 -> x_0=33500000
        Return "+proj=tmerc +lon_0=15 +ellps=GRS80 +k=0.9996 +units=m +datum=WGS84 +x_0=33500000 +y_0=0 +lat_0=0 +no_defs"
      Case eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
        Return "+proj=tmerc +lon_0=9 +ellps=GRS80 +k=0.9996 +units=m +datum=WGS84 +x_0=32500000 +y_0=0 +lat_0=0 +no_defs"

      Case eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
        Return Proj4_WebMercator
      Case eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
        Return Proj4_NSIDC_EASE_Grid_20_Global

    End Select

    ' Codes without a case give an empty string; in the matching loop such an entry only matches
    ' input that normalises to nothing.
    Return ""
  End Function
  ''' <summary>
  ''' Resolves Proj4 text to a catalogue code in three stages: exact matches of known texts, then
  ''' order-insensitive token comparison with every GetProj4String entry, then parameter comparison
  ''' of parsed ProjectionInfo objects. It returns 0 when all three fail.
  ''' </summary>
  Public Function GetEPSGFromProj4String(ByVal Proj4String As String) As Integer

    Dim TestPI As DotSpatial.Projections.ProjectionInfo
    Dim CurrentProj As DotSpatial.Projections.ProjectionInfo

    Dim CurrentProj4 As String
    Dim Values As Integer()
    Dim clean As String

    ' The fast path compares trimmed, lower-cased text against fixed texts, so only inputs
    ' identical up to case and outer spaces take it.
    clean = Proj4String.Trim.ToLower
    ' This ordering of Mercator parameters is accepted as Web Mercator alongside the class's own
    ' Web Mercator text below.
    If clean = "+x_0=0 +y_0=0 +lon_0=0 +lat_1=0 +proj=merc +ellps=wgs84 +no_defs" Then Return eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator
    If clean = "+proj=cea +lat_ts=30 +lon_0=0 +x_0=0 +y_0=0 +datum=WGS84 +units=m +no_defs +type=crs" Then Return eKnownEPSGSystems.NSIDC_EASE_Grid_20_Global
    ' Proj4_TK25 is checked before the other constants, so its text resolves to 4258.
    If clean = Proj4_TK25.Trim.ToLower Then Return eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
    If clean = Proj4_WGS84.Trim.ToLower Then Return eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
    If clean = Proj4_LAEA.Trim.ToLower Then Return eKnownEPSGSystems.LAEA_ETRS_89
    If clean = Proj4_WebMercator.Trim.ToLower Then Return eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator

    ' From here on the input is the normalised token form, which is also what gets parsed in the
    ' third stage.
    Proj4String = GetSortedProj4String(Proj4String)

    Values = CType([Enum].GetValues(GetType(eKnownEPSGSystems)), Integer())


    ' Walks from the highest code down, so 325833 is tried before 31469 and the UTM codes, and the
    ' first equal text wins.
    For index = Values.Length - 1 To 0 Step -1
      CurrentProj4 = GetProj4String(Values(index))
      ' Both sides are normalised the same way: "+zone=33 +proj=utm ..." and "+proj=utm +zone=33
      ' ..." compare equal.
      CurrentProj4 = GetSortedProj4String(CurrentProj4)
      If Proj4String.Trim.ToLower = CurrentProj4.Trim.ToLower Then Return Values(index)
    Next

    ' The third stage parses the input and compares its parameters, which lets texts written
    ' differently but describing the same system still resolve.
    TestPI = ProjectionInfo.FromProj4String(Proj4String)


    For index = Values.Length - 1 To 0 Step -1
      ' Builds a ProjectionInfo for every catalogue code, highest first. The 0 entry yields
      ' Nothing and IsEqualData rejects it, so it can never match here.
      CurrentProj = GetProjectionInfo(Values(index))
      If IsEqualData(TestPI, CurrentProj) Then Return Values(index)
    Next
    Return eKnownEPSGSystems.Unbekannt
  End Function
  ''' <summary>
  ''' Reads a .prj file and resolves its ESRI text to a code, or gives 0 for a blank path or a
  ''' missing file.
  ''' </summary>
  Public Function GetEPSGFromESRIPRJFile(ByVal sPath As String) As Integer

    If sPath.Trim = "" Then Return eKnownEPSGSystems.Unbekannt
    Dim txt As String

    Dim ext = Path.GetExtension(sPath)

    ' Any other extension is swapped for .prj, so passing "roads.shp" reads "roads.prj" beside it.
    If ext.ToLower <> ".prj" Then
      sPath = Path.ChangeExtension(sPath, ".prj")
    End If

    If Not File.Exists(sPath) Then Return eKnownEPSGSystems.Unbekannt

    ' The whole file is read as one string, since ESRI WKT may span lines.
    Using sr As New StreamReader(sPath)
      txt = sr.ReadToEnd()
    End Using

    Return GetEPSGFromESRIString(txt)

  End Function

  ''' <summary>
  ''' Resolves ESRI WKT text to a catalogue code by parsing it once and comparing it, first with
  ''' GetProjectionInfo for each code and then with the parsed stored ESRI text for each code; 0
  ''' when neither pass matches.
  ''' </summary>
  Public Function GetEPSGFromESRIString(ByVal ESRIString As String) As Integer

    ' Text containing the Bessel 1841 inverse flattening gets an empty datum name filled in as the
    ' DHDN datum, so text with or without that name parses to the same datum.
    If ESRIString.ToLower.Contains("299.1528128") Then
      'Sonderfall - mit oder ohne Name für DHDN
      ESRIString = Replace(ESRIString, "DATUM["""",",
                              "DATUM[""D_Deutsches_Hauptdreiecksnetz"",", 1, -1, CompareMethod.Text)
    End If

    ' Parsed once and reused in both passes.
    Dim OriginalProjectionInfo = ProjectionInfo.FromEsriString(ESRIString)
    Dim CurrentProjectionInfo As DotSpatial.Projections.ProjectionInfo
    Dim CurrentESRIString As String

    Dim Values As Integer() = CType([Enum].GetValues(GetType(eKnownEPSGSystems)), Integer())

    ' First pass: compare against the objects GetProjectionInfo builds, highest code first.
    For index = Values.Length - 1 To 0 Step -1
      CurrentProjectionInfo = GetProjectionInfo(Values(index))
      If IsEqualData(OriginalProjectionInfo, CurrentProjectionInfo) Then
        Return Values(index)
      End If
    Next

    ' Second pass: compare against the catalogue's own ESRI strings parsed the same way as the
    ' input, which catches systems whose DotSpatial objects differ from their ESRI form.
    For index = Values.Length - 1 To 0 Step -1
      CurrentESRIString = GetESRIString(Values(index))
      CurrentProjectionInfo = ProjectionInfo.FromEsriString(CurrentESRIString)
      If IsEqualData(OriginalProjectionInfo, CurrentProjectionInfo) Then
        Return Values(index)
      End If
    Next

    Return eKnownEPSGSystems.Unbekannt
  End Function

  ''' <summary>
  ''' Finds the first catalogue code, highest first, whose ProjectionInfo passes IsEqualData with
  ''' the given object; 0 when none does. HasDecimals uses it to fill in a missing authority code.
  ''' </summary>
  Public Function GetEPSGFromProjectionInfo(ByVal oProjInfo As ProjectionInfo) As Integer

    Dim CurrentProjectionInfo As DotSpatial.Projections.ProjectionInfo
    Dim Values As Integer() = CType([Enum].GetValues(GetType(eKnownEPSGSystems)), Integer())

    For index = Values.Length - 1 To 0 Step -1
      CurrentProjectionInfo = GetProjectionInfo(Values(index))
      If IsEqualData(oProjInfo, CurrentProjectionInfo) Then
        Return Values(index)
      End If
    Next

    Return eKnownEPSGSystems.Unbekannt
  End Function

  ''' <summary>
  ''' Compares two ProjectionInfo objects parameter by parameter and returns False at the first
  ''' difference. Some numbers are rounded before comparison, so small differences in parsed text do
  ''' not prevent a match; the rest are compared exactly.
  ''' </summary>
  Public Function IsEqualData(ByVal Data1 As ProjectionInfo, ByVal Data2 As ProjectionInfo) As Boolean

    Dim N1 As Decimal
    Dim N2 As Decimal

    ' Nothing on either side is never equal, which is how the 0 entry from GetProjectionInfo drops
    ' out of every matching loop.
    If Data1 Is Nothing Then Return False
    If Data2 Is Nothing Then Return False

    If Data1.alpha <> Data2.alpha Then Return False
    If Data1.bns <> Data2.bns Then Return False
    ' A missing central meridian counts as -1, so a missing value and one that rounds to 0 differ.
    If Data1.CentralMeridian Is Nothing Then
      N1 = -1
    Else
      ' Rounded to whole degrees with Decimal's default banker's rounding: 13.62720366666667
      ' becomes 14, 12.5 becomes 12 and 13.5 becomes 14.
      N1 = Math.Round(CDec(Data1.CentralMeridian))
    End If
    If Data2.CentralMeridian Is Nothing Then
      N2 = -1
    Else
      N2 = Math.Round(CDec(Data2.CentralMeridian))
    End If
    If N1 <> N2 Then Return False
    If Data1.czech <> Data2.czech Then Return False
    ' False easting is compared exactly and is what separates 25833, 325833 and 5650 (500000,
    ' 3500000, 33500000).
    If Data1.FalseEasting <> Data2.FalseEasting Then Return False
    If Data1.FalseNorthing <> Data2.FalseNorthing Then Return False
    If Data1.Geoc <> Data2.Geoc Then Return False
    ' Spheroid values are compared to six decimals, which still separates GRS80 (298.257222101 →
    ' 298.257222) from WGS 84 (298.257223563 → 298.257224).
    If Math.Round(CDec(Data1.GeographicInfo.Datum.Spheroid.InverseFlattening), 6) <> Math.Round(CDec(Data2.GeographicInfo.Datum.Spheroid.InverseFlattening), 6) Then Return False
    If Math.Round(CDec(Data1.GeographicInfo.Datum.Spheroid.PolarRadius), 6) <> Math.Round(CDec(Data2.GeographicInfo.Datum.Spheroid.PolarRadius), 6) Then Return False
    If Math.Round(CDec(Data1.GeographicInfo.Datum.Spheroid.EquatorialRadius), 6) <> Math.Round(CDec(Data2.GeographicInfo.Datum.Spheroid.EquatorialRadius), 6) Then Return False
    If Math.Round(CDec(Data1.GeographicInfo.Meridian.Longitude), 6) <> Math.Round(CDec(Data2.GeographicInfo.Meridian.Longitude), 6) Then Return False
    If Math.Round(CDec(Data1.GeographicInfo.Unit.Radians), 6) <> Math.Round(CDec(Data2.GeographicInfo.Unit.Radians), 6) Then Return False
    ' Origin and parallel parameters are compared to ten decimal places, tighter than the
    ' degree-level rounding of the central meridian.
    If Math.Round(CDec(Data1.Lam0), 10) <> Math.Round(CDec(Data2.Lam0), 10) Then Return False
    If Math.Round(CDec(Data1.Lam1), 10) <> Math.Round(CDec(Data2.Lam1), 10) Then Return False
    If Math.Round(CDec(Data1.Lam2), 10) <> Math.Round(CDec(Data2.Lam2), 10) Then Return False
    If Math.Round(CDec(Data1.Phi0), 10) <> Math.Round(CDec(Data2.Phi0), 10) Then Return False
    If Math.Round(CDec(Data1.Phi1), 10) <> Math.Round(CDec(Data2.Phi1), 10) Then Return False
    If Math.Round(CDec(Data1.Phi2), 10) <> Math.Round(CDec(Data2.Phi2), 10) Then Return False
    If Data1.guam <> Data2.guam Then Return False
    If Data1.h <> Data2.h Then Return False
    If Data1.lat_ts <> Data2.lat_ts Then Return False
    If Data1.LatitudeOfOrigin <> Data2.LatitudeOfOrigin Then Return False
    If Data1.lon_1 <> Data2.lon_1 Then Return False
    If Data1.lon_2 <> Data2.lon_2 Then Return False
    If Data1.lonc <> Data2.lonc Then Return False
    If Data1.M <> Data2.M Then Return False
    If Data1.mGeneral <> Data2.mGeneral Then Return False
    If Data1.n <> Data2.n Then Return False
    If Data1.no_rot <> Data2.no_rot Then Return False
    If Data1.NoDefs <> Data2.NoDefs Then Return False
    If Data1.Over <> Data2.Over Then Return False
    If Data1.rot_conv <> Data2.rot_conv Then Return False
    ' Scale factors are rounded to whole numbers, so 0.9996 and 1.0 both become 1; the false
    ' easting and central meridian must tell UTM and Gauss-Krüger apart.
    If Math.Round(CDec(Data1.ScaleFactor)) <> Math.Round(CDec(Data2.ScaleFactor)) Then Return False
    If Data1.StandardParallel1 <> Data2.StandardParallel1 Then Return False
    If Data1.StandardParallel2 <> Data2.StandardParallel2 Then Return False
    If Data1.to_meter <> Data2.to_meter Then Return False
    If Data1.Unit.Meters <> Data2.Unit.Meters Then Return False
    If Data1.W <> Data2.W Then Return False
    If Data1.Zone <> Data2.Zone Then Return False


    ' Reached only when every compared field agrees.
    Return True
  End Function

  ''' <summary>
  ''' Two codes count as equal when they are the same number or when their ProjectionInfo objects
  ''' pass the field comparison; 0 against any other code gives False because 0 yields Nothing.
  ''' </summary>
  Public Function IsEqualData(ByVal EPSG_1 As Integer, ByVal EPSG_2 As Integer) As Boolean

    If EPSG_1 = EPSG_2 Then
      Return True
    End If

    Dim Data1 As ProjectionInfo
    Dim Data2 As ProjectionInfo

    ' Alias codes are resolved inside GetProjectionInfo, so 900913 and 3857 compare equal here.
    Data1 = GetProjectionInfo(EPSG_1)
    Data2 = GetProjectionInfo(EPSG_2)

    Return IsEqualData(Data1, Data2)
  End Function

  ''' <summary>
  ''' Two Proj4 texts count as equal when they match up to case and outer spaces, or when both
  ''' resolve to catalogue codes whose systems compare equal.
  ''' </summary>
  Public Function IsEqualData(ByVal PROJ4_1 As String, ByVal PROJ4_2 As String) As Boolean

    If PROJ4_1.Trim.ToLower = PROJ4_2.Trim.ToLower Then Return True

    ' Each text may go through all three stages of GetEPSGFromProj4String, which can build a
    ' ProjectionInfo for every catalogue code.
    Dim EPSG_1 As Integer = GetEPSGFromProj4String(PROJ4_1)
    Dim EPSG_2 As Integer = GetEPSGFromProj4String(PROJ4_2)

    ' IsKnownSystem accepts 0 because Unbekannt is a member, hence the extra check for the first
    ' text.
    If Not IsKnownSystem(EPSG_1) OrElse EPSG_1 = eKnownEPSGSystems.Unbekannt Then
      Return False
    End If

    ' A second code of 0 passes this test but fails later, since GetProjectionInfo(0) returns
    ' Nothing and IsEqualData rejects it.
    If Not IsKnownSystem(EPSG_2) Then
      Return False
    End If

    ' Identical codes return True at once; otherwise the ProjectionInfo objects are compared field
    ' by field.
    Return IsEqualData(EPSG_1, EPSG_2)


  End Function

End Class
