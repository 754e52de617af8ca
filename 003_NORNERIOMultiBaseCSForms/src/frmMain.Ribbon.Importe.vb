' Builds the ribbon tab of the import list and routes its file-search events to the Bilder &
' Dokumente page as SQL filters. Commands that have no eMenuConstants member use eMapsFilesCommand
' values cast to eMenuConstants.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The Importe tab (Importe_List): delete the selected import, count its observations, refresh, columns and the
''' filter bar; and the page's events for the main window (its files in Bilder &amp; Dokumente).
''' </summary>
Partial Public Class frmMain

    Private Sub Ribbon_Importe(Page As UserControls.DevEx.Importe_List)
        ' Deleting and counting need exactly one selected import, so with none or two selected
        ' both are disabled. The filter-bar toggle flips the flag and then reloads the data, with
        ' the same RefreshData(True) the refresh button uses.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Importe_Tools, CType(eMapsFilesCommand.Importe_Delete, eMenuConstants), Sub() Page.SelectedImport_Delete(), Function() Page.NumSelected = 1, Caption:="Import löschen"),
            Cmd(eMenuConstants.cRibbon_Group_Importe_Tools, CType(eMapsFilesCommand.Importe_CountBeobachtungen, eMenuConstants), Sub() Page.SelectedImport_CountBeobachtungen(), Function() Page.NumSelected = 1, Caption:="Anzahl Beobachtungen"),
            Cmd(eMenuConstants.cRibbon_Group_Importe_Tools, eMenuConstants.cMenu_Importe_Refresh, Sub() Page.RefreshData(True), Caption:="Aktualisieren"),
            Cmd(eMenuConstants.cRibbon_Group_Importe_Tools, eMenuConstants.cMenu_Importe_Spaltenkonfiguration, Sub() Page.ShowColumnSelector(), Caption:="Spaltenkonfiguration"),
            Cmd(eMenuConstants.cRibbon_Group_Importe_Tools, eMenuConstants.cMenu_Importe_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(400, True), Caption:="Spaltenbreiten anpassen"),
            Cmd(eMenuConstants.cRibbon_Group_Importe_Filter, CType(eMapsFilesCommand.Importe_Filterzeile, eMenuConstants), Sub()
                                                                                                                           Page.IsShowSimpleFilterBar = Not Page.IsShowSimpleFilterBar
                                                                                                                           Page.RefreshData(True)
                                                                                                                       End Sub, Checked:=Function() Page.IsShowSimpleFilterBar, Caption:="Filterzeile")}
        AddRibbonTab(Page, "Importe", Commands)

        ' The page's RefreshStatusBar event is routed to RefreshRibbon, so delete and count see a
        ' changed NumSelected.
        AddHandler Page.RefreshStatusBar, AddressOf RefreshRibbon
        ' FormatGUIDs turns the import GUIDs into the IN list. The plain search matches only files
        ' whose own GUID_Import is in that list.
        AddHandler Page.SearchFiles, Sub(GUIDs_Import) CType(Navigate(ShortcutBar.eModule.FileManager), FileManager).SetFilter("tblFiles.GUID_Import IN (" & FormatGUIDs(GUIDs_Import) & ")", "Bilder & Dokumente aus Import")
        ' The extended search also matches files mapped through tblFilesMapping.GUID_Parent to any
        ' tblDaten row whose GUID_Import is in the same list. The list is formatted once for each
        ' of the two IN clauses.
        AddHandler Page.SearchFilesExtended, Sub(GUIDs_Import) CType(Navigate(ShortcutBar.eModule.FileManager), FileManager).SetFilter(
            "tblFiles.GUID_Import IN (" & FormatGUIDs(GUIDs_Import) & ") OR tblFiles.GUID_File IN (SELECT GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import IN (" & FormatGUIDs(GUIDs_Import) & ")))",
            "Bilder & Dokumente zu Beobachtungen aus Import")
    End Sub

End Class
