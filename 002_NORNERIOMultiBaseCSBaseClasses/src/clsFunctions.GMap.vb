Imports GMap.NET.MapProviders

Partial Public Class clsFunctions

    ''' <summary>The web tile maps (provider GUIDs) the user has hidden, kept in the form settings as a comma list.</summary>
    Public Function GetExcludeGMapMaps(ByVal App As clsApplication) As List(Of String)
        Return StringToGUIDList(App.NetObjects.Registry.Get34uFormSetting(App.Version.AppTitle, cRegistryName, "ExcludeGMapMaps", ""))
    End Function

    ''' <summary>Fills the drop-down of Item with the web tile maps, one submenu per group; a click calls Handler with the provider in Tag.</summary>
    Public Sub AddGMapMapsToToolStripItem(ByVal App As clsApplication, ByVal Item As ToolStripMenuItem, ByVal ExcludeMaps As List(Of String), ByVal Handler As EventHandler)
        Item.DropDownItems.Clear()
        AddGMapMapItems(App, Item.DropDownItems, ExcludeMaps, Handler)
    End Sub

    ''' <summary>As AddGMapMapsToToolStripItem, into a context menu.</summary>
    Public Sub AddGMapMapsToContextMenuStrip(ByVal App As clsApplication, ByVal Menu As ContextMenuStrip, ByVal ExcludeMaps As List(Of String), ByVal Handler As EventHandler)
        Menu.Items.Clear()
        AddGMapMapItems(App, Menu.Items, ExcludeMaps, Handler)
    End Sub

    ''' <summary>Fills a context menu with the WMTS maps that carry an overlay layer; a click calls Handler with the provider in Tag.</summary>
    Public Sub AddGMapOverlaysToContextMenuStrip(ByVal App As clsApplication, ByVal Menu As ContextMenuStrip, ByVal Handler As EventHandler)
        Menu.Items.Clear()
        For Each kvp As KeyValuePair(Of String, GMapProvider) In App.NetObjects.GetWMTSProvider.GetMapProvidersSorted()
            Dim oWMTS As WMTSProvider = TryCast(kvp.Value, WMTSProvider)
            If oWMTS Is Nothing OrElse NZ(oWMTS.UrlFormatOverlay, "").ToString.Trim = "" Then Continue For
            Menu.Items.Add(NewGMapMenuItem(kvp.Key, kvp.Value, Handler))
        Next
    End Sub

    Private Sub AddGMapMapItems(ByVal App As clsApplication, ByVal Items As ToolStripItemCollection, ByVal ExcludeMaps As List(Of String), ByVal Handler As EventHandler)
        Dim oMaps As NORNERIO.Standard.GIS.clsGMapMaps = App.NetObjects.GetWMTSProvider
        For Each kvp As KeyValuePair(Of String, String) In oMaps.GetMapProviderGroupsSorted(ExcludeMaps)
            Dim mnu As New ToolStripMenuItem(kvp.Key) With {.Image = NORNERIO.Standard.GIS.clsGMapFunctions.GetMapProviderGroupIcon16(kvp.Key)}
            For Each kvp2 As KeyValuePair(Of String, GMapProvider) In oMaps.GetMapProvidersSorted(kvp.Key, ExcludeMaps)
                mnu.DropDownItems.Add(NewGMapMenuItem(kvp2.Key, kvp2.Value, Handler))
            Next
            If mnu.DropDownItems.Count > 0 Then Items.Add(mnu)
        Next
    End Sub

    Private Function NewGMapMenuItem(ByVal Caption As String, ByVal Provider As GMapProvider, ByVal Handler As EventHandler) As ToolStripMenuItem
        Dim item As New ToolStripMenuItem(Caption) With {.Tag = Provider}
        If Handler IsNot Nothing Then AddHandler item.Click, Handler
        Return item
    End Function

End Class
