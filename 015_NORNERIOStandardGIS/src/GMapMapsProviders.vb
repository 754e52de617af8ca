Imports NORNERIO.Standard.GIS.clsGMapFunctions

' Members part 006 (frmGMapEditor) uses on clsGMapMaps.
Partial Public Class clsGMapMaps

    ''' <summary>The standard tile providers that need no API key, sorted by caption.</summary>
    Public Shared Function ValidMapProvidersSorted() As SortedList(Of String, GMap.NET.MapProviders.GMapProvider)
        Return New clsGMapMaps(False, False, False).GetMapProvidersSorted()
    End Function

    ''' <summary>The caption of a standard provider, else its name.</summary>
    Public Shared Function GetDescription(ByVal Provider As GMap.NET.MapProviders.GMapProvider) As String
        Dim Caption As String = GetCaptionFromEnum(GetEnumFromGUID(Provider.Id.ToString))
        If Caption.Trim = "" Then Return Provider.Name
        Return Caption
    End Function

End Class
