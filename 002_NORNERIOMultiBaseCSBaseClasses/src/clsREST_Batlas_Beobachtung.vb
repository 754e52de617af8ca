''' <summary>
''' Holds one observation as flat public properties covering the individual, the observation itself
''' and its site, each starting from an empty, zero or null default, with nested enums giving the
''' allowed sex, observation type and site type values.
''' </summary>
Public Class clsREST_Batlas_Beobachtung

    Public Property uid As String = ""

    Public Property site_uid As String = ""
    Public Property individual_uid As String = ""
    Public Property individual_ring As String = ""
    ''' <summary>
    ''' Nothing converts to the enum's zero value, which no member of eBatlas_Sex names, so a new
    ''' record holds 0 until a sex is assigned; obs_type and site_type behave the same way.
    ''' </summary>
    Public Property individual_sex As eBatlas_Sex = Nothing
    Public Property individual_weight As Double = 0
    ''' <summary>
    ''' Each instance creates its own empty dictionary, so keys can be added without a null check;
    ''' meta and site_meta work the same.
    ''' </summary>
    Public Property individual_meta As Dictionary(Of String, String) = New Dictionary(Of String, String)

    ''' <summary>
    ''' Nullable, so a missing date stays Nothing instead of DateTime.MinValue.
    ''' </summary>
    Public Property datum As DateTime? = Nothing

    Public Property obs_type As eBatlas_ObsType = Nothing

    Public Property species As String = ""
    Public Property count As Integer = 0
    Public Property meta As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Public Property site_name As String = ""
    Public Property site_type As eBatlas_SiteType = Nothing

    Public Property site_coordx As Double = 0
    Public Property site_coordy As Double = 0
    ''' <summary>
    ''' The only numeric property with a non-zero default: a new record starts with 4326 here while
    ''' its coordinates start at 0.
    ''' </summary>
    Public Property site_epsg As Integer = 4326
    Public Property site_tk25 As Integer = 0
    Public Property site_meta As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Public Property site_mb_habitat As Integer = 0
    Public Property mb_site_type As Integer = 0
    Public Property site_mb_location_type As Integer = 0

    Public Enum eBatlas_Sex
        Male = 1
        Female = 2
    End Enum

    Public Enum eBatlas_ObsType
        Sommer = 1
        Winter = 2
    End Enum

    Public Enum eBatlas_SiteType
        Attic = 1
        Basement = 2
        BatBox = 3
        Bridge = 4
        Building = 5
        Bunker = 6
        Cave = 7
        Mine = 8
        Other = 9
        Tunnel = 10
        Unknown = 11
    End Enum

End Class
