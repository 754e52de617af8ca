Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The Import and Export menus: each format whose wizard and engine are in the build, dispatched to 005's
''' clsImport/clsExport.ShowAssistent and run when the wizard is finished.
''' </summary>
Partial Public Class frmMain

    Private Shared ReadOnly _ImportMenu As New Dictionary(Of eMenuConstants, eImportTypes) From {
        {eMenuConstants.cMenu_Import_MBCE, eImportTypes.MBCS_File},
        {eMenuConstants.cMenu_Import_File_Beobachtungen, eImportTypes.FILE_Beobachtungen},
        {eMenuConstants.cMenu_Import_Cloud, eImportTypes.MBCS_Cloud},
        {eMenuConstants.cMenu_Import_REST_Werbeo, eImportTypes.REST_Werbeo}}

    Private Shared ReadOnly _ExportMenu As New Dictionary(Of eMenuConstants, eExportTypes) From {
        {eMenuConstants.cMenu_Export_MBCE, eExportTypes.MBCS_MultiBaseCS},
        {eMenuConstants.cMenu_Export_Shape_ShapeFile, eExportTypes.Shape_Beobachtungen},
        {eMenuConstants.cMenu_Export_GeoPackage, eExportTypes.GeoPackage_Beobachtungen},
        {eMenuConstants.cMenu_Export_DarwinCore, eExportTypes.DarwinCore},
        {eMenuConstants.cMenu_Export_Wolf_CSV, eExportTypes.CSV_Wolf},
        {eMenuConstants.cMenu_Export_Cloud, eExportTypes.MBCS_Cloud},
        {eMenuConstants.cMenu_Export_REST_Naturgucker, eExportTypes.REST_Naturgucker},
        {eMenuConstants.cMenu_Export_REST_InSax, eExportTypes.REST_InSax},
        {eMenuConstants.cMenu_Export_REST_Werbeo, eExportTypes.REST_Werbeo},
        {eMenuConstants.cMenu_Export_REST_Coleoweb, eExportTypes.REST_Coleoweb}}

    Private Sub InitImportExport()
        Dim ImportMenu As New ToolStripMenuItem("Import")
        AddMenu(eMenuConstants.cMenu_Import_MBCE, "MultiBaseCS-Datei", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_File_Beobachtungen, "Universalimport, Beobachtungen", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_Cloud, "MultiBaseCS-Cloud", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_REST_Werbeo, "Webservice, Werbeo", ImportMenu)
        _Menu.Items.Add(ImportMenu)

        Dim ExportMenu As New ToolStripMenuItem("Export")
        AddMenu(eMenuConstants.cMenu_Export_MBCE, "MultiBaseCS-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Shape_ShapeFile, "Shape-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_GeoPackage, "GeoPackage", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_DarwinCore, "Darwin Core-Archiv", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Wolf_CSV, "CSV-Datei, Wolf", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Cloud, "MultiBaseCS-Cloud", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Naturgucker, "Webservice, Naturgucker", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_InSax, "Webservice, Insekten-Portale", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Werbeo, "Webservice, Werbeo", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Coleoweb, "Webservice, Coleoweb", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Herausgabeassistent, "Herausgabeassistent", ExportMenu)
        _Menu.Items.Add(ExportMenu)
    End Sub

    Private Sub ImportMenu_Clicked(MenuItem As eMenuConstants)
        If Not _ImportMenu.ContainsKey(MenuItem) Then Exit Sub
        Dim Import As New Interfaces.clsImport With {.Application = _App, .Type = _ImportMenu(MenuItem)}
        If Import.ShowAssistent() Then Import.StartImport()
        RefreshStatusBar()
    End Sub

    Private Sub ExportMenu_Clicked(MenuItem As eMenuConstants)
        If MenuItem = eMenuConstants.cMenu_Export_Herausgabeassistent Then
            Call New Interfaces.clsHerausgabe(_App).Start()
            Exit Sub
        End If
        If Not _ExportMenu.ContainsKey(MenuItem) Then Exit Sub
        Dim Export As New Interfaces.clsExport With {.Application = _App, .Type = _ExportMenu(MenuItem)}
        If Export.ShowAssistent() Then Export.StartExport()
    End Sub

End Class
