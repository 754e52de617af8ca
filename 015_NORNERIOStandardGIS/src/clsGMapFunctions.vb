' Translates between the eStandardWebTileMaps enum and GMap.NET tile providers: the provider
' object, its Id as a formatted GUID string, a display caption, a group name and a group icon.
' GetGUIDFromEnum and GetEnumFromGUID are inverse lookups, and both pass the provider Id and any
' incoming string through clsGlobalFunctions.FormatGUID_Std so that the strings they compare come
' out of the same function. GetGroupNameFromEnum produces the strings that
' GetMapProviderGroupIcon16 and GetMapProviderGroupIcon32 accept. Every member is Shared and the
' class holds no fields, so calls need no order and share no state.
Imports System.Drawing
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports NORNERIO.Standard.Components
''' <summary>
''' Only Shared functions and one nested enum, so nothing needs to be created before use and callers
''' never hold an instance of this class.
''' </summary>
Public Class clsGMapFunctions


    ''' <summary>
    ''' The numbers are set by hand and leave gaps (13 to 16, 18 and 19), so an Integer in a gap can
    ''' still be cast to this type. Every Select Case below sends such a value, like NoDefinition,
    ''' to Case Else, which returns an empty string or Nothing. A new member needs a case in
    ''' GetGUIDFromEnum, GetEnumFromGUID, GetMapProvider, GetCaptionFromEnum and
    ''' GetGroupNameFromEnum, or it behaves like NoDefinition there.
    ''' </summary>
    Public Enum eStandardWebTileMaps
        NoDefinition = 0
        OpenStreetMapProvider = 1
        OviMapProvider = 2
        OviHybridMapProvider = 3
        OviSatelliteMapProvider = 4
        YahooMapProvider = 5
        YahooSatelliteMapProvider = 6
        YandexHybridMapProvider = 7
        BingMapProvider = 8
        BingSatelliteMapProvider = 9
        BingHybridMapProvider = 10
        OpenStreetMapProvider_34u = 11
        OpenTopoMap = 12
        OpenStreetMapProvider_DE = 17
        HereMapProvider = 20
        HereSatelliteMapProvider = 21
        HereHybridMapProvider = 22
        WMTSBKGTopPlusOpen = 23
        Maps34u_DTK = 24
        Maps34u_OSM = 25
    End Enum

    ''' <summary>
    ''' The 2.54 factor cancels out, so the result is scaleDenominator times 0.00028. For example,
    ''' 10000 becomes 25400 after the first step, and 25400 divided by 9071.43 (2.54 / 0.00028)
    ''' gives 2.8. The parameter is passed ByVal, so the caller's variable keeps its value.
    ''' </summary>
    Public Shared Function GetResolution(scaleDenominator As Double) As Double
        scaleDenominator *= 2.54
        scaleDenominator /= (2.54 / 0.00028)

        Return scaleDenominator
    End Function

    ''' <summary>
    ''' Only OpenTopoMap has a case here and returns 17. For every other value, NoDefinition
    ''' included, the function ends without a Return and so yields the Integer default of 0.
    ''' </summary>
    Public Shared Function MaxZoom(ByVal nValue As eStandardWebTileMaps) As Integer
        Select Case nValue
            Case eStandardWebTileMaps.OpenTopoMap
                Return 17
        End Select

    End Function

    ''' <summary>
    ''' Returns 0 whatever value is passed in.
    ''' </summary>
    Public Shared Function MinZoom(ByVal nValue As eStandardWebTileMaps) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Each case reads the provider's Id, turns it to a string and passes it through
    ''' FormatGUID_Std. GetEnumFromGUID applies the same function to its input, so a string stored
    ''' from this function matches there again.
    ''' </summary>
    Public Shared Function GetGUIDFromEnum(ByVal nValue As eStandardWebTileMaps) As String
        Select Case nValue
            Case eStandardWebTileMaps.BingHybridMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.BingHybridMapProviderAPI.Instance.Id.ToString)
            Case eStandardWebTileMaps.BingMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.BingMapProviderAPI.Instance.Id.ToString)
            Case eStandardWebTileMaps.BingSatelliteMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.BingSatelliteMapProviderAPI.Instance.Id.ToString)
            Case eStandardWebTileMaps.HereHybridMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.HereHybridMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.HereMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.HereMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.HereSatelliteMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.HereSateliteMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.OpenStreetMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenStreetMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.OpenStreetMapProvider_34u
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenStreetMap34uProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.OpenStreetMapProvider_DE
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenStreetMapGermanyProviderDE.Instance.Id.ToString)
            Case eStandardWebTileMaps.OviHybridMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OviHybridMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.OviMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OviMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.OviSatelliteMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OviSatelliteMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.YahooMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.YahooMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.YahooSatelliteMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.YahooSatelliteMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.YandexHybridMapProvider
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.YandexHybridMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.OpenTopoMap
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenTopoMapProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.Maps34u_DTK
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.Maps34uDTKProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.Maps34u_OSM
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.Maps34uOSMProvider.Instance.Id.ToString)
            Case eStandardWebTileMaps.WMTSBKGTopPlusOpen
                Return clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.WMTSBKGTopPlusOpen.Instance.Id.ToString)
            ' NoDefinition and any number in a gap of the enum land here and give an empty string.
            ' Callers cannot tell this apart from a provider whose formatted Id is empty.
            Case Else
                Return ""
        End Select


    End Function

    ''' <summary>
    ''' Reverse of GetGUIDFromEnum. The checks run in a fixed order and the first match wins. If
    ''' nothing matches, the function ends without a Return and gives the enum default 0, which is
    ''' NoDefinition. Each call formats every provider Id again, and the order of the checks only
    ''' matters if two providers shared an Id.
    ''' </summary>
    Public Shared Function GetEnumFromGUID(ByVal GUID_Provider As String) As eStandardWebTileMaps
        ' Formats the input once up front, so every comparison below uses the same form as the
        ' provider Ids on the right-hand side.
        Dim GUID As String = clsGlobalFunctions.FormatGUID_Std(GUID_Provider)
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.BingHybridMapProviderAPI.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.BingHybridMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.BingMapProviderAPI.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.BingMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.BingSatelliteMapProviderAPI.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.BingSatelliteMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.HereHybridMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.HereHybridMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.HereMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.HereMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.HereSateliteMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.HereSatelliteMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenStreetMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.OpenStreetMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenStreetMap34uProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.OpenStreetMapProvider_34u
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenStreetMapGermanyProviderDE.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.OpenStreetMapProvider_DE
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OviHybridMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.OviHybridMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OviMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.OviMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OviSatelliteMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.OviSatelliteMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.YahooMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.YahooMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.YahooSatelliteMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.YahooSatelliteMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.YandexHybridMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.YandexHybridMapProvider
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.OpenTopoMapProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.OpenTopoMap
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.Maps34uDTKProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.Maps34u_DTK
        End If
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.Maps34uOSMProvider.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.Maps34u_OSM
        End If
        ' This is the last check. Falling past it is how an unknown or empty GUID string becomes
        ' NoDefinition.
        If GUID = clsGlobalFunctions.FormatGUID_Std(GMap.NET.MapProviders.WMTSBKGTopPlusOpen.Instance.Id.ToString) Then
            Return eStandardWebTileMaps.WMTSBKGTopPlusOpen
        End If
    End Function

    ''' <summary>
    ''' Returns the Instance member of the matching GMap.NET provider class, so the caller gets that
    ''' shared object and not a new one. It covers the same enum members as GetGUIDFromEnum.
    ''' </summary>
    Public Shared Function GetMapProvider(ByVal nValue As eStandardWebTileMaps) As GMapProvider
        Select Case nValue
            Case eStandardWebTileMaps.BingHybridMapProvider
                Return GMap.NET.MapProviders.BingHybridMapProviderAPI.Instance
            Case eStandardWebTileMaps.BingMapProvider
                Return GMap.NET.MapProviders.BingMapProviderAPI.Instance
            Case eStandardWebTileMaps.BingSatelliteMapProvider
                Return GMap.NET.MapProviders.BingSatelliteMapProviderAPI.Instance
            Case eStandardWebTileMaps.HereHybridMapProvider
                Return GMap.NET.MapProviders.HereHybridMapProvider.Instance
            Case eStandardWebTileMaps.HereMapProvider
                Return GMap.NET.MapProviders.HereMapProvider.Instance
            Case eStandardWebTileMaps.HereSatelliteMapProvider
                Return GMap.NET.MapProviders.HereSateliteMapProvider.Instance
            Case eStandardWebTileMaps.OpenStreetMapProvider
                Return GMap.NET.MapProviders.OpenStreetMapProvider.Instance
            Case eStandardWebTileMaps.OpenStreetMapProvider_34u
                Return GMap.NET.MapProviders.OpenStreetMap34uProvider.Instance
            Case eStandardWebTileMaps.OpenStreetMapProvider_DE
                Return GMap.NET.MapProviders.OpenStreetMapGermanyProviderDE.Instance
            Case eStandardWebTileMaps.OviHybridMapProvider
                Return GMap.NET.MapProviders.OviHybridMapProvider.Instance
            Case eStandardWebTileMaps.OviMapProvider
                Return GMap.NET.MapProviders.OviMapProvider.Instance
            Case eStandardWebTileMaps.OviSatelliteMapProvider
                Return GMap.NET.MapProviders.OviSatelliteMapProvider.Instance
            Case eStandardWebTileMaps.YahooMapProvider
                Return GMap.NET.MapProviders.YahooMapProvider.Instance
            Case eStandardWebTileMaps.YahooSatelliteMapProvider
                Return GMap.NET.MapProviders.YahooSatelliteMapProvider.Instance
            Case eStandardWebTileMaps.YandexHybridMapProvider
                Return GMap.NET.MapProviders.YandexHybridMapProvider.Instance
            Case eStandardWebTileMaps.OpenTopoMap
                Return GMap.NET.MapProviders.OpenTopoMapProvider.Instance
            Case eStandardWebTileMaps.Maps34u_DTK
                Return GMap.NET.MapProviders.Maps34uDTKProvider.Instance
            Case eStandardWebTileMaps.Maps34u_OSM
                Return GMap.NET.MapProviders.Maps34uOSMProvider.Instance
            Case eStandardWebTileMaps.WMTSBKGTopPlusOpen
                Return GMap.NET.MapProviders.WMTSBKGTopPlusOpen.Instance
            ' Callers must handle Nothing for NoDefinition and for numbers in the enum's gaps
            ' before giving the result to a map control.
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Captions for display. Several are in German ("Satellit"), and they are not unique, so a
    ''' caption cannot be turned back into an enum value; use GetGUIDFromEnum for a stable key.
    ''' </summary>
    Public Shared Function GetCaptionFromEnum(ByVal nValue As eStandardWebTileMaps) As String
        Select Case nValue
            Case eStandardWebTileMaps.BingHybridMapProvider
                Return "Bing-Map (Hybrid)"
            Case eStandardWebTileMaps.BingMapProvider
                Return "Bing-Map"
            Case eStandardWebTileMaps.BingSatelliteMapProvider
                Return "Bing-Map (Satellit)"
            Case eStandardWebTileMaps.HereHybridMapProvider
                Return "Here-Map (Hybrid)"
            Case eStandardWebTileMaps.HereMapProvider
                Return "Here-Map"
            Case eStandardWebTileMaps.HereSatelliteMapProvider
                Return "Here-Map (Satellit)"
            Case eStandardWebTileMaps.OpenStreetMapProvider
                Return "OpenStreetMap"
            Case eStandardWebTileMaps.OpenStreetMapProvider_34u
                Return "OpenStreetMap (34u)"
            ' Same caption as the plain OpenStreetMapProvider case, so in a list the two entries
            ' look alike.
            Case eStandardWebTileMaps.OpenStreetMapProvider_DE
                Return "OpenStreetMap"
            Case eStandardWebTileMaps.OviHybridMapProvider
                Return "Ovi-Map (Hybrid)"
            Case eStandardWebTileMaps.OviMapProvider
                Return "Ovi-Map"
            Case eStandardWebTileMaps.OviSatelliteMapProvider
                Return "Ovi-Map (Satellit)"
            Case eStandardWebTileMaps.YahooMapProvider
                Return "Yahoo-Map"
            Case eStandardWebTileMaps.YahooSatelliteMapProvider
                Return "Yahoo-Map (Satellit)"
            Case eStandardWebTileMaps.YandexHybridMapProvider
                Return "Yandex-Map (Hybrid)"
            Case eStandardWebTileMaps.OpenTopoMap
                Return "OpenTopoMap"
            Case eStandardWebTileMaps.Maps34u_DTK
                Return "MultiBaseCS (OpenDTK)"
            Case eStandardWebTileMaps.Maps34u_OSM
                Return "MultiBaseCS (OSM)"
            Case eStandardWebTileMaps.WMTSBKGTopPlusOpen
                Return "BKG (OpenTopoPlus)"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Puts several enum members under one group string. The result is meant to be passed to
    ''' GetMapProviderGroupIcon16 or GetMapProviderGroupIcon32, which compare it after Trim and
    ''' ToLower.
    ''' </summary>
    Public Shared Function GetGroupNameFromEnum(ByVal nValue As eStandardWebTileMaps) As String
        Select Case nValue
            Case eStandardWebTileMaps.BingHybridMapProvider
                Return "Bing"
            Case eStandardWebTileMaps.BingMapProvider
                Return "Bing"
            Case eStandardWebTileMaps.BingSatelliteMapProvider
                Return "Bing"
            Case eStandardWebTileMaps.HereHybridMapProvider
                Return "Here"
            Case eStandardWebTileMaps.HereMapProvider
                Return "Here"
            Case eStandardWebTileMaps.HereSatelliteMapProvider
                Return "Here"
            Case eStandardWebTileMaps.OpenStreetMapProvider
                ' The three OpenStreetMap members share "OSM". The icon functions have no case for
                ' it, so this group gets no icon.
                Return "OSM"
            Case eStandardWebTileMaps.OpenStreetMapProvider_34u
                Return "OSM"
            Case eStandardWebTileMaps.OpenStreetMapProvider_DE
                Return "OSM"
            Case eStandardWebTileMaps.OviHybridMapProvider
                Return "Ovi"
            Case eStandardWebTileMaps.OviMapProvider
                Return "Ovi"
            Case eStandardWebTileMaps.OviSatelliteMapProvider
                Return "Ovi"
            Case eStandardWebTileMaps.YahooMapProvider
                Return "Yahoo"
            Case eStandardWebTileMaps.YahooSatelliteMapProvider
                Return "Yahoo"
            Case eStandardWebTileMaps.YandexHybridMapProvider
                Return "Yandex"
            Case eStandardWebTileMaps.OpenTopoMap
                Return "OpenTopoMap"
            Case eStandardWebTileMaps.Maps34u_DTK
                Return "MultiBaseCS"
            Case eStandardWebTileMaps.Maps34u_OSM
                Return "MultiBaseCS"
            Case eStandardWebTileMaps.WMTSBKGTopPlusOpen
                ' The group name for this member is "Deutschland", not a provider name like the
                ' others. No icon case matches it.
                Return "Deutschland"
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' Creates a new resource helper on each call. The group name is trimmed and lowercased, so
    ''' "Bing" from GetGroupNameFromEnum matches "bing". Only the Bing and Here groups have icons;
    ''' every other name, including an empty string, gives Nothing. A Nothing argument throws a
    ''' NullReferenceException at Trim.
    ''' </summary>
    Public Shared Function GetMapProviderGroupIcon16(ByVal GroupName As String) As Image
        Dim Res As New RessourcenFiles.clsRessourcen
        ' Any group name added to GetGroupNameFromEnum needs a lowercase case here, and in the
        ' 32-pixel version, to get an icon.
        Select Case GroupName.Trim.ToLower
            Case "bing"
                Return Res.GetImage(RessourcenFiles.eIcons16.Bing_Maps)
            Case "here"
                Return Res.GetImage(RessourcenFiles.eIcons16.Here_Maps)
        End Select
        Return Nothing

    End Function


    ''' <summary>
    ''' Works the same way as GetMapProviderGroupIcon16 but reads from the eIcons32 set. It accepts
    ''' the same names and also returns Nothing for any other group.
    ''' </summary>
    Public Shared Function GetMapProviderGroupIcon32(ByVal GroupName As String) As Image
        Dim Res As New RessourcenFiles.clsRessourcen
        Select Case GroupName.Trim.ToLower
            Case "bing"
                Return Res.GetImage(RessourcenFiles.eIcons32.Bing_Maps)
            Case "here"
                Return Res.GetImage(RessourcenFiles.eIcons32.Here_Maps)
        End Select
        Return Nothing
    End Function
End Class
