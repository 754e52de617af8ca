' Builds the Kartenexport ribbon tab for a ctlExportMap page. A map is made either from the
' observations handed to the page or from the whole database, then saved once a georeferenced
' image exists; the remaining commands manage templates.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Kartenexport tab: a map from the handed observations or the whole database, saving it, and the templates of ctlExportMap.</summary>
Partial Public Class frmMain

    Private Sub Ribbon_ExportMap(Page As ctlExportMap)
        ' CreateMap(True) uses the handed observations and needs GUIDs_Daten_Count > 0.
        ' CreateMap(False) works on the database and has no condition. Save needs HasGeoRefImage.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_ExportMap_Tools, eMenuConstants.cMenu_ExportMap_MapFromBeobachtungen, Sub() Page.CreateMap(True), Function() Page.GUIDs_Daten_Count > 0),
            Cmd(eMenuConstants.cRibbon_Group_ExportMap_Tools, eMenuConstants.cMenu_ExportMap_MapFromDataBase, Sub() Page.CreateMap(False)),
            Cmd(eMenuConstants.cRibbon_Group_ExportMap_Tools, eMenuConstants.cMenu_ExportMap_TemplateCreate, Sub() Page.CreateTemplate()),
            Cmd(eMenuConstants.cRibbon_Group_ExportMap_Tools, eMenuConstants.cMenu_ExportMap_TemplateEdit, Sub() Page.EditTemplate()),
            Cmd(eMenuConstants.cRibbon_Group_ExportMap_Tools, eMenuConstants.cMenu_ExportMap_TemplateImport, Sub() Page.ImportTemplateFile()),
            Cmd(eMenuConstants.cRibbon_Group_ExportMap_Tools, eMenuConstants.cMenu_ExportMap_TemplateFolder, Sub() Page.OpenTemplateFolder()),
            Cmd(eMenuConstants.cRibbon_Group_ExportMap_Speichern, eMenuConstants.cMenu_ExportMap_Speichern, Sub() Page.Save(), Function() Page.HasGeoRefImage)}
        AddRibbonTab(Page, "Kartenexport", Commands)

        ' GUIDsDatenSet fires when observations are handed to the page, so the count condition is
        ' read again after that.
        AddHandler Page.GUIDsDatenSet, AddressOf RefreshRibbon
    End Sub

End Class
