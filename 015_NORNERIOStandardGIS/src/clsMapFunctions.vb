' Maps each member of the web-tile enum to its tile provider, display caption and group name, and
' converts between members and provider identifier strings. GetGUIDFromEnum goes through
' GetMapProvider and formats the provider's Kennung, while GetEnumFromGUID reverses this by trying
' each enum member. GetResolution is a separate scale-to-resolution conversion.
Imports NORNERIO.Standard.WebTile.Provider
Imports NORNERIO.Standard.Components

Public Class clsMapFunctions
  ''' <summary>
  ''' Multiplies the scale denominator by 2.54, then divides by 100 times the constant, so a
  ''' denominator of 1000 gives 2540 / 9071.43 ≈ 0.28.
  ''' </summary>
  Public Shared Function GetResolution(scaleDenominator As Double) As Double
    scaleDenominator *= 2.54
    scaleDenominator /= 90.71428571428571428571428571429 * 100
    Return scaleDenominator
  End Function

  ''' <summary>
  ''' A member without a Case returns Nothing, but every member declared in the enum below has one.
  ''' </summary>
  Public Shared Function GetMapProvider(nValue As eStandardWebTileMaps) As WebTileProvider
    Select Case nValue
      Case eStandardWebTileMaps.OpenStreetMapProvider_DE
        Return Kartendienste.OpenStreetMapDe
      Case eStandardWebTileMaps.OpenTopoMap
        Return Kartendienste.OpenTopoMap
      Case eStandardWebTileMaps.Maps34u_DTK
        Return Kartendienste.Maps34uDtk
      Case eStandardWebTileMaps.Maps34u_OSM
        Return Kartendienste.Maps34uOsm
      Case eStandardWebTileMaps.WMTSBKGTopPlusOpen
        Return Kartendienste.BkgTopPlusOpen
    End Select
    Return Nothing
  End Function

  Public Shared Function GetGUIDFromEnum(nValue As eStandardWebTileMaps) As String
    Dim nProvider = GetMapProvider(nValue)
    ' An empty string stands for "no provider", so callers always get a string.
    If nProvider Is Nothing Then Return ""
    Return clsGlobalFunctions.FormatGUID_Std(nProvider.Kennung.ToString)
  End Function
  Public Shared Function GetEnumFromGUID(GUID_Provider As String) As eStandardWebTileMaps
    ' Enum.GetValues yields members in ascending numeric order, so the first member whose
    ' formatted identifier matches is returned, and with no match the numeric value 0 is returned.
    For Each nValue As eStandardWebTileMaps In System.Enum.GetValues(GetType(eStandardWebTileMaps))
      If clsGlobalFunctions.GUID_Equal(GetGUIDFromEnum(nValue), GUID_Provider) Then Return nValue
    Next
    Return CType(0, eStandardWebTileMaps)
  End Function
  Public Shared Function GetCaptionFromEnum(nValue As eStandardWebTileMaps) As String
    Select Case nValue
      Case eStandardWebTileMaps.OpenStreetMapProvider_DE : Return "OpenStreetMap"
      Case eStandardWebTileMaps.OpenTopoMap : Return "OpenTopoMap"
      Case eStandardWebTileMaps.Maps34u_DTK : Return "MultiBaseCS (OpenDTK)"
      Case eStandardWebTileMaps.Maps34u_OSM : Return "MultiBaseCS (OSM)"
      Case eStandardWebTileMaps.WMTSBKGTopPlusOpen : Return "BKG (OpenTopoPlus)"
    End Select
    Return ""
  End Function

  Public Shared Function GetGroupNameFromEnum(nValue As eStandardWebTileMaps) As String
    Select Case nValue
      Case eStandardWebTileMaps.OpenStreetMapProvider_DE : Return "OSM"
      Case eStandardWebTileMaps.OpenTopoMap : Return "OpenTopoMap"
      Case eStandardWebTileMaps.Maps34u_DTK : Return "MultiBaseCS"
      ' This member shares its group name with Maps34u_DTK, so a group name can cover more than
      ' one member.
      Case eStandardWebTileMaps.Maps34u_OSM : Return "MultiBaseCS"
      Case eStandardWebTileMaps.WMTSBKGTopPlusOpen : Return "Deutschland"
    End Select
    Return ""
  End Function

  Public Enum eStandardWebTileMaps
    OpenTopoMap = 12
    OpenStreetMapProvider_DE = 17
    WMTSBKGTopPlusOpen = 23
    Maps34u_DTK = 24
    Maps34u_OSM = 25
  End Enum
End Class
