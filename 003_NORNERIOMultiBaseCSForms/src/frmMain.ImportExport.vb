' Builds the Import and Export drop-down menus on the main menu strip and turns their clicks into
' runs of an import, export, data-check or Herausgabe wizard. Three shared lookup tables translate
' a menu id into the engine's type and, for the XML family, into the file kind. A click handler
' creates a fresh engine object for each click, lets the user confirm it in its wizard and only
' then starts the run. Any exception from the run is shown through the application object instead
' of reaching the caller. Exports also get the observation ids to process: all rows of tblDaten,
' or the ids in the Liste page's filter.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The Import and Export menus: each format whose wizard and engine are in the build, dispatched to 005's
''' clsImport/clsExport.ShowAssistent and run when the wizard is finished.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Maps an import menu id to the engine's import type. ImportMenu_Clicked ignores any id
    ''' missing here, so a new import entry needs both an AddMenu call and a row here. The
    ''' data-check entry is handled before this lookup and needs no row.
    ''' </summary>
    Private Shared ReadOnly _ImportMenu As New Dictionary(Of eMenuConstants, eImportTypes) From {
        {eMenuConstants.cMenu_Import_MBCE, eImportTypes.MBCS_File},
        {eMenuConstants.cMenu_Import_File_Beobachtungen, eImportTypes.FILE_Beobachtungen},
        {eMenuConstants.cMenu_Import_XLSX_VorlageBeobachtungen, eImportTypes.Excel_Beobachtungen},
        {eMenuConstants.cMenu_Import_Cloud, eImportTypes.MBCS_Cloud},
        {eMenuConstants.cMenu_Import_REST_Werbeo, eImportTypes.REST_Werbeo},
        {eMenuConstants.cMenu_Import_REST_Ornitho, eImportTypes.REST_Ornitho},
        {eMenuConstants.cMenu_Import_REST_Naturgucker, eImportTypes.REST_Naturgucker},
        {eMenuConstants.cMenu_Import_REST_Artenfinder, eImportTypes.REST_Artenfinder},
        {eMenuConstants.cMenu_Import_REST_InSax, eImportTypes.REST_InSax},
        {eMenuConstants.cMenu_Import_WinArt, eImportTypes.WinArt},
        {eMenuConstants.cMenu_Import_DarwinCore, eImportTypes.DarwinCore}}

    ''' <summary>
    ''' Maps an export menu id to the engine's export type. Several ids share one type: SDF and
    ''' EURING both map to BirdBase, and KML, GML, GPX and XML all map to XML_Beobachtungen. For
    ''' those four, _ExportXMLType selects the file kind.
    ''' </summary>
    Private Shared ReadOnly _ExportMenu As New Dictionary(Of eMenuConstants, eExportTypes) From {
        {eMenuConstants.cMenu_Export_MBCE, eExportTypes.MBCS_MultiBaseCS},
        {eMenuConstants.cMenu_Export_Shape_ShapeFile, eExportTypes.Shape_Beobachtungen},
        {eMenuConstants.cMenu_Export_GeoPackage, eExportTypes.GeoPackage_Beobachtungen},
        {eMenuConstants.cMenu_Export_XLSX, eExportTypes.Excel_Beobachtungen},
        {eMenuConstants.cMenu_Export_Shape_TransponierteListe, eExportTypes.Shape_Orte_Transponiert},
        {eMenuConstants.cMenu_Export_DarwinCore, eExportTypes.DarwinCore},
        {eMenuConstants.cMenu_Export_Wolf_CSV, eExportTypes.CSV_Wolf},
        {eMenuConstants.cMenu_Export_Cloud, eExportTypes.MBCS_Cloud},
        {eMenuConstants.cMenu_Export_REST_Naturgucker, eExportTypes.REST_Naturgucker},
        {eMenuConstants.cMenu_Export_REST_InSax, eExportTypes.REST_InSax},
        {eMenuConstants.cMenu_Export_REST_Werbeo, eExportTypes.REST_Werbeo},
        {eMenuConstants.cMenu_Export_REST_Coleoweb, eExportTypes.REST_Coleoweb},
        {eMenuConstants.cMenu_Export_REST_Ornitho, eExportTypes.REST_Ornitho},
        {eMenuConstants.cMenu_Export_BatBase_CSV, eExportTypes.CSV_BatBase},
        {eMenuConstants.cMenu_Export_BatBase_ShapeFile, eExportTypes.Shape_BatBase},
        {eMenuConstants.cMenu_Export_SDF, eExportTypes.BirdBase},
        {eMenuConstants.cMenu_Export_Euring, eExportTypes.BirdBase},
        {eMenuConstants.cMenu_Export_XML_FFH_Monitoring_Arten, eExportTypes.XML_BFN_Monitoring_Arten},
        {eMenuConstants.cMenu_Export_XML_FFH_Monitoring_LRT, eExportTypes.XML_BFN_Monitoring_LRT},
        {eMenuConstants.cMenu_Export_XML_FFH_Monitoring_Arten_Bulk, eExportTypes.XML_BFN_Monitoring_Arten_Bulk},
        {eMenuConstants.cMenu_Export_XML_FFH_Monitoring_LRT_Bulk, eExportTypes.XML_BFN_Monitoring_LRT_Bulk},
        {eMenuConstants.cMenu_Export_FFH_Verbreitung_Arten, eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung},
        {eMenuConstants.cMenu_Export_Shape_FFH_Monitoring_Arten, eExportTypes.Shape_BFN_Monitoring_Arten},
        {eMenuConstants.cMenu_Export_Shape_FFH_Monitoring_LRT, eExportTypes.Shape_BFN_Monitoring_LRT},
        {eMenuConstants.cMenu_Export_FFH_Excel_Arten, eExportTypes.Excel_FFH_Bewertungen_Arten},
        {eMenuConstants.cMenu_Export_FFH_Excel_LRT, eExportTypes.Excel_FFH_Bewertungen_LRT},
        {eMenuConstants.cMenu_Export_XML_Habides_Plus, eExportTypes.XML_Habides_Plus},
        {eMenuConstants.cMenu_Export_FFH_PDF_Arten, eExportTypes.PDF_FFH_Arten},
        {eMenuConstants.cMenu_Export_FFH_PDF_LRT, eExportTypes.PDF_FFH_LRT},
        {eMenuConstants.cMenu_Export_Shape_RasterShapeFile, eExportTypes.Shape_Raster},
        {eMenuConstants.cMenu_Export_Shape_Verbreitungsgebiet, eExportTypes.Shape_Verbreitungsgebiet},
        {eMenuConstants.cMenu_Export_KML, eExportTypes.XML_Beobachtungen},
        {eMenuConstants.cMenu_Export_GML, eExportTypes.XML_Beobachtungen},
        {eMenuConstants.cMenu_Export_GPX, eExportTypes.XML_Beobachtungen},
        {eMenuConstants.cMenu_Export_XML_XML, eExportTypes.XML_Beobachtungen},
        {eMenuConstants.cMenu_Export_REST_Batlas, eExportTypes.REST_Batlas}}

    ''' <summary>The XML export's file kind, which its wizard reads from the settings.</summary>
    Private Shared ReadOnly _ExportXMLType As New Dictionary(Of eMenuConstants, eExport_XML_Beobachtungen_Type) From {
        {eMenuConstants.cMenu_Export_KML, eExport_XML_Beobachtungen_Type.KML},
        {eMenuConstants.cMenu_Export_GML, eExport_XML_Beobachtungen_Type.GML},
        {eMenuConstants.cMenu_Export_GPX, eExport_XML_Beobachtungen_Type.GPX},
        {eMenuConstants.cMenu_Export_XML_XML, eExport_XML_Beobachtungen_Type.XML}}

    ''' <summary>
    ''' Fills both menus under _Menu. The order of the AddMenu calls sets the order of the entries
    ''' the user sees, not the order of the dictionaries. The shown code does not reveal how a click
    ''' reaches the two handlers below.
    ''' </summary>
    Private Sub InitImportExport()
        Dim ImportMenu As New ToolStripMenuItem("Import")
        AddMenu(eMenuConstants.cMenu_Import_MBCE, "MultiBaseCS-Datei", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_File_Beobachtungen, "Universalimport, Beobachtungen", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_XLSX_VorlageBeobachtungen, "Excel-Importvorlage, Beobachtungen", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_WinArt, "WinArt", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_DarwinCore, "Darwin Core-Archiv", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_Cloud, "MultiBaseCS-Cloud", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_REST_Werbeo, "Webservice, Werbeo", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_REST_Ornitho, "Webservice, Ornitho", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_REST_Naturgucker, "Webservice, naturgucker.de", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_REST_Artenfinder, "Webservice, Artenfinder", ImportMenu)
        AddMenu(eMenuConstants.cMenu_Import_REST_InSax, "Webservice, Insekten-Portale (InSax)", ImportMenu)
        ' The data-check entry has no row in _ImportMenu; ImportMenu_Clicked recognises it before
        ' the table lookup.
        AddMenu(eMenuConstants.cMenu_Import_CheckDataBase, "Datenprüfung", ImportMenu)
        _Menu.Items.Add(ImportMenu)

        Dim ExportMenu As New ToolStripMenuItem("Export")
        AddMenu(eMenuConstants.cMenu_Export_MBCE, "MultiBaseCS-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Shape_ShapeFile, "Shape-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_GeoPackage, "GeoPackage", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_XLSX, "Excel-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Shape_TransponierteListe, "Shape-Datei, transponierte Liste", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Shape_RasterShapeFile, "Shape-Datei, Raster", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Shape_Verbreitungsgebiet, "Shape-Datei, Verbreitungsgebiet", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_KML, "KML-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_GML, "GML-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_GPX, "GPX-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_XML_XML, "XML-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_DarwinCore, "Darwin Core-Archiv", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Wolf_CSV, "CSV-Datei, Wolf", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Cloud, "MultiBaseCS-Cloud", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Naturgucker, "Webservice, Naturgucker", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_InSax, "Webservice, Insekten-Portale", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Werbeo, "Webservice, Werbeo", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Coleoweb, "Webservice, Coleoweb", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Ornitho, "Webservice, Ornitho", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_REST_Batlas, "Webservice, Batlas", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_BatBase_CSV, "BatBase, CSV-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_BatBase_ShapeFile, "BatBase, Shape-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_SDF, "BirdBase, SDF-Datei", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Euring, "BirdBase, EURING", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_XML_FFH_Monitoring_Arten, "FFH-Monitoring, XML Art", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_XML_FFH_Monitoring_LRT, "FFH-Monitoring, XML LRT", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_XML_FFH_Monitoring_Arten_Bulk, "FFH-Monitoring, XML Arten (alle)", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_XML_FFH_Monitoring_LRT_Bulk, "FFH-Monitoring, XML LRT (alle)", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_FFH_Verbreitung_Arten, "FFH-Monitoring, Verbreitung Arten", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Shape_FFH_Monitoring_Arten, "FFH-Monitoring, Shape Arten", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_Shape_FFH_Monitoring_LRT, "FFH-Monitoring, Shape LRT", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_FFH_Excel_Arten, "FFH-Bewertungen, Excel Arten", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_FFH_Excel_LRT, "FFH-Bewertungen, Excel LRT", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_FFH_PDF_Arten, "FFH-PDF-Dateien Arten", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_FFH_PDF_LRT, "FFH-PDF-Dateien LRT", ExportMenu)
        AddMenu(eMenuConstants.cMenu_Export_XML_Habides_Plus, "Habides+ (XML)", ExportMenu)
        ' The Herausgabe entry has no row in _ExportMenu; ExportMenu_Clicked starts it before the
        ' table lookup.
        AddMenu(eMenuConstants.cMenu_Export_Herausgabeassistent, "Herausgabeassistent", ExportMenu)
        _Menu.Items.Add(ExportMenu)
    End Sub

    ''' <summary>
    ''' Handles one import menu click, using a new clsImport for each click so no settings carry
    ''' over from earlier runs.
    ''' </summary>
    Private Sub ImportMenu_Clicked(MenuItem As eMenuConstants)
        If MenuItem = eMenuConstants.cMenu_Import_CheckDataBase Then
            Dim Check As New Interfaces.clsCheck_MBCS(_App) With {.IsCheckInternDataBase = True}
            ' AndAlso means the check runs only if the wizard returned True, and the result is
            ' shown only if the check also returned True. Either False ends the click with nothing
            ' shown.
            If Check.ShowAssistent() AndAlso Check.Do_CheckData() Then ShowCheckResult(Check)
            Exit Sub
        End If
        ' Ids that are neither the data check nor in _ImportMenu end the click silently.
        If Not _ImportMenu.ContainsKey(MenuItem) Then Exit Sub
        Dim Import As New Interfaces.clsImport With {.Application = _App, .Type = _ImportMenu(MenuItem), .ShowImportErrors = True, .ShowImportStat = True}
        If MenuItem = eMenuConstants.cMenu_Import_MBCE Then
            ' The MBCS file import opens the file it is handed (ShowAssistent): the user picks it first.
            Dim Files = _App.ShowOpenFileDialog("MultiBaseCS-Datei importieren", "frmMain", "LastImportMBCSFile", "MultiBaseCS-Dateien (*.mbce; *.xml)|*.mbce;*.xml", 1, False)
            ' If the dialog returns no file, the click ends here, before the wizard opens and
            ' before RefreshStatusBar.
            If Files.Count = 0 Then Exit Sub
            Import.FileName = Files(0)
        End If
        ' The handler is attached to this click's own Import object. Each click therefore wires up
        ' its own engine.
        AddHandler Import.ShowMsgBox_Error, AddressOf _App.ShowMsgBox_Error
        ' Nothing is imported if the wizard returns False. The status bar is still refreshed
        ' below.
        If Import.ShowAssistent() Then
            Try
                Import.StartImport()
            Catch ex As Exception
                ' Any exception from the import is shown to the user and the click ends normally.
                _App.ShowErrorMessage(ex)
            End Try
        End If
        ' Reached whether the wizard was finished or cancelled, so the status bar follows any data
        ' the import changed.
        RefreshStatusBar()
    End Sub

    ''' <summary>Hands the data check's errors and report to the Auswertung page and shows them there.</summary>
    Public Function ShowCheckResult(Check As Interfaces.clsCheck_MBCS) As ctlAnalysis
        ' Switches to the Auswertung module first, because the cast below reads Page. If Page were
        ' not a ctlAnalysis after this call, CType would throw an InvalidCastException.
        ShowModule(UserControls.ShortcutBar.eModule.Auswertung)
        Dim Analysis As ctlAnalysis = CType(Page, ctlAnalysis)
        Analysis.ErrorsTable = Check.ErrorsTable
        Analysis.ErrorsTableJoined = Check.ErrorsTableJoined
        Analysis.CheckData = Check.CheckData
        ' The three check results are assigned first, so the table shown is built from this check
        ' and not from an earlier one.
        Analysis.DoShowTable(eAnalysisType.CheckDatabase_Intern)
        ' The tab's check commands (details, report, correction list) follow the result just handed over.
        RefreshRibbon()
        ' Returned so a caller can go on working with the same Auswertung page.
        Return Analysis
    End Function

    ''' <summary>
    ''' Handles one export menu click. It builds a new clsExport, presets it from the lookup tables
    ''' and the Liste filter, runs the wizard, then fills in the observations and exports.
    ''' </summary>
    Private Sub ExportMenu_Clicked(MenuItem As eMenuConstants)
        If MenuItem = eMenuConstants.cMenu_Export_Herausgabeassistent Then
            ' The Herausgabe wizard runs on its own object and bypasses the export engine and the
            ' lookup tables.
            Call New Interfaces.clsHerausgabe(_App).Start()
            Exit Sub
        End If
        ' Ids with no row in _ExportMenu end the click silently.
        If Not _ExportMenu.ContainsKey(MenuItem) Then Exit Sub
        Dim Export As New Interfaces.clsExport With {.Application = _App, .Type = _ExportMenu(MenuItem)}
        ' Only the four XML-family ids get a file kind. For example, cMenu_Export_GPX gives Type
        ' XML_Beobachtungen and Export_Type GPX, while cMenu_Export_KML gives the same Type with
        ' Export_Type KML.
        If _ExportXMLType.ContainsKey(MenuItem) Then Export.Properties_Export_XML_Beobachtungen.Export_Type = _ExportXMLType(MenuItem)
        ' The Werbeo wizard lists the species of the active filter when it opens, so it gets the Liste page's filter first.
        Dim Liste As Control = Nothing
        ' This runs for every export type, not just Werbeo. If the Liste page has not been created
        ' yet, the filter is an empty list. TryGetValue also stores the page in Liste.
        Export.Properties_Export_REST_Werbeo.GUID_Daten_Filter = If(_Pages.TryGetValue(UserControls.ShortcutBar.eModule.Liste, Liste), CType(Liste, ctlListe).FilterItems_List, New List(Of String))
        ' A cancelled wizard ends the click before any observation ids are collected.
        If Not Export.ShowAssistent() Then Exit Sub
        ' The engines export the observations the host hands on: for the whole database, all of them; for the active
        ' filter, those of the Liste page's filter.
        If Export.DataSourceMode = eDataSourceMode.DataBase Then
            ' Hands over the GUID_Daten column of every row in tblDaten. The second argument names
            ' the column to read from the table.
            Export.Observations.AddDataTable(_App.Database.GetDataset("SELECT GUID_Daten FROM tblDaten").Tables(0), "GUID_Daten")
        ElseIf Export.DataSourceMode = eDataSourceMode.ActiveFilter AndAlso _Pages.TryGetValue(UserControls.ShortcutBar.eModule.Liste, Liste) Then
            ' Adds the filter's ids one at a time, in the order of the page's list.
            For Each GUID_Daten In CType(Liste, ctlListe).FilterItems_List : Export.Observations.Add(GUID_Daten) : Next
        End If
        Try
            ' Any exception from the export engine is shown by the catch below and does not leave
            ' this handler.
            Export.StartExport()
        Catch ex As Exception
            _App.ShowErrorMessage(ex)
        End Try
    End Sub

End Class
