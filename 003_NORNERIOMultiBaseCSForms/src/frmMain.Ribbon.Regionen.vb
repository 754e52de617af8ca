' Builds the Regionen ribbon tab for a ctlRegionen page. Edit and delete depend on a selected
' region GUID, and the details toggle flips IsShowDetails and shows that value as its check state.
' The page's wait-bar events go to the main window, and SelectionChanged calls RefreshRibbon so
' the selection check runs again.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Regionen tab: new, edit, delete, search and refresh of the spatial units of ctlRegionen, and its details pane.</summary>
Partial Public Class frmMain

    Private Sub Ribbon_Regionen(Page As ctlRegionen)
        ' A region counts as selected when its GUID is not empty after trimming, so a value made
        ' only of spaces counts as no selection.
        Dim HasSelection As Func(Of Boolean) = Function() Page.GUID_SelectedRegion.Trim <> ""
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Regionen_Edit, eMenuConstants.cMenu_Regionen_NeueRegion, Sub() Page.AddNewRegion()),
            Cmd(eMenuConstants.cRibbon_Group_Regionen_Edit, eMenuConstants.cMenu_Regionen_RegionBearbeiten, Sub() Page.EditRegion(), HasSelection),
            Cmd(eMenuConstants.cRibbon_Group_Regionen_Edit, eMenuConstants.cMenu_Regionen_Delete, Sub() Page.DeleteRegion(), HasSelection),
            Cmd(eMenuConstants.cRibbon_Group_Regionen_Tools, eMenuConstants.cMenu_Regionen_Suchen, Sub() Page.SearchRegion()),
            Cmd(eMenuConstants.cRibbon_Group_Regionen_Tools, eMenuConstants.cMenu_Regionen_Refresh, Sub() Page.Init(True)),
            Cmd(eMenuConstants.cRibbon_Group_Regionen_Ansicht, eMenuConstants.cMenu_Regionen_Details, Sub() Page.IsShowDetails = Not Page.IsShowDetails, Checked:=Function() Page.IsShowDetails)}
        AddRibbonTab(Page, "Regionen", Commands)

        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
    End Sub

End Class
