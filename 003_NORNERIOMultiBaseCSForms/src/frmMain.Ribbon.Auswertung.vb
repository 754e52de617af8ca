' Builds the Auswertung ribbon tab for an analysis page as a list of commands, each tied to a
' ribbon group, a menu constant, an action and, for most, a predicate, then hands the list to
' AddRibbonTab. Analysis commands are made by AnalysisCmd, which runs the analysis's wizard, fills
' the page's GUID list and then runs the analysis. Save, print and format commands depend on
' whether the page currently holds a chart or a grid, and most check commands on whether it has an
' errors table. The page's two search events are routed to SearchGUIDs, which opens the Liste page
' filtered by SQL on the GUIDs the page sends.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList

''' <summary>The Auswertung tab: the analyses of ctlAnalysis (each after its wizard), saving and printing the result,
''' the axis font and the data check's report and correction list.</summary>
Partial Public Class frmMain

    ''' <summary>
    ''' The three predicates are lambdas rather than stored values, so each is evaluated whenever
    ''' the ribbon asks and reads the page's state at that moment, not at the time the tab was
    ''' built.
    ''' </summary>
    Private Sub Ribbon_Auswertung(Page As ctlAnalysis)
        Dim HasChart As Func(Of Boolean) = Function() Page.HasChart
        Dim HasGrid As Func(Of Boolean) = Function() Page.HasGrid
        Dim HasCheck As Func(Of Boolean) = Function() Page.ErrorsTable IsNot Nothing
        ' Analyses given a fourth menu constant pass it to Cmd as Parent, so the three Phänogramm
        ' variants share one parent entry, the two Biber, three Wolf and one BirdBase analyses
        ' their own; the other analyses have Parent 0.
        Dim Commands As New List(Of PageCommand) From {
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_1, eMenuConstants.cMenu_Auswertung_Phaenogramm_Monat, eAnalysisType.Phaenogramm_Monat, eMenuConstants.cMenu_Auswertung_Phaenogramme),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_1, eMenuConstants.cMenu_Auswertung_Phaenogramm_Dekade, eAnalysisType.Phaenogramm_Dekade, eMenuConstants.cMenu_Auswertung_Phaenogramme),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_1, eMenuConstants.cMenu_Auswertung_Phaenogramm_Pentade, eAnalysisType.Phaenogramm_Pentade, eMenuConstants.cMenu_Auswertung_Phaenogramme),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_1, eMenuConstants.cMenu_Auswertung_Funde_Jahr, eAnalysisType.Funde_pro_Jahr),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_1, eMenuConstants.cMenu_Auswertung_Funde_MTB, eAnalysisType.Funde_pro_MTB),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_1, eMenuConstants.cMenu_Auswertung_Funde_MTBQ, eAnalysisType.Funde_pro_MTBQ),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_1, eMenuConstants.cMenu_Auswertung_Orogramm, eAnalysisType.Orogramm),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_Rasterfrequenz, eAnalysisType.Rasterfrequenz),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_Biotopfrequenz, eAnalysisType.Biotopfrequenz),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_GruppierteArtenliste, eAnalysisType.GruppierteArtenliste),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_Gebietsliste, eAnalysisType.Gebietsliste),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_Anzahlliste, eAnalysisType.Anzahlliste),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_Benutzer, eAnalysisType.Verwendete_Benutzer),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_Rasterliste, eAnalysisType.RangeListe),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_2, eMenuConstants.cMenu_Auswertung_Rasterliste_Jahre, eAnalysisType.RangeListeJahr),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_Biberbestandserfassung, eAnalysisType.Biberbestandserfassung, eMenuConstants.cMenu_Auswertung_Biber),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_Biberrevierliste, eAnalysisType.Biberrevierliste, eMenuConstants.cMenu_Auswertung_Biber),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_Wolf_Nachweisarten, eAnalysisType.WolfNachweisarten, eMenuConstants.cMenu_Auswertung_Wolf),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_Wolf_Nutztierrisse, eAnalysisType.WolfNutztierrisse, eMenuConstants.cMenu_Auswertung_Wolf),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_Wolf_Rasterliste, eAnalysisType.WolfRasterliste, eMenuConstants.cMenu_Auswertung_Wolf),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_BirdBase_BeringerStatistik, eAnalysisType.BirdBaseBeringerStatistik, eMenuConstants.cMenu_Auswertung_BirdBase),
            AnalysisCmd(Page, eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_SPABrutbestandszahlen, eAnalysisType.SPABrutbestandszahlen),
            Cmd(eMenuConstants.cRibbon_Group_Auswertungen_3, eMenuConstants.cMenu_Auswertung_BatBase, Sub()
                                                                                                     ' BatBase bypasses AnalysisCmd: it has its own
                                                                                                     ' wizard returning a type, neither DataSourceMode
                                                                                                     ' nor the GUID list is touched here, and a result of
                                                                                                     ' Nicht_Festgelegt runs no analysis at all.
                                                                                                     Dim TypeBatBase = Page.ShowAssistent_BatBase()
                                                                                                     If TypeBatBase <> eAnalysisTypeBatBase.Nicht_Festgelegt Then Page.DoAnalysis_BatBase(TypeBatBase)
                                                                                                 End Sub),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Speichern, eMenuConstants.cMenu_Auswertung_Speichern, Sub()
                                                                                                         ' The command is enabled when either a chart or a
                                                                                                         ' grid exists; when both exist only the chart is
                                                                                                         ' saved, and the grid is saved only when there is no
                                                                                                         ' chart.
                                                                                                         If Page.HasChart Then Page.SaveChart() Else Page.SaveGrid()
                                                                                                     End Sub, Function() Page.HasChart OrElse Page.HasGrid),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Speichern, eMenuConstants.cMenu_Auswertung_Speichern_ChartData, Sub() Page.SaveChartData(), HasChart),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Speichern, eMenuConstants.cMenu_Auswertung_Print, Sub() Page.PrintChart(), HasChart, Parent:=eMenuConstants.cMenu_Auswertung_MenuPrint),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Speichern, eMenuConstants.cMenu_Auswertung_SelectPrinter, Sub() Page.SelectPrinter(), HasChart, Parent:=eMenuConstants.cMenu_Auswertung_MenuPrint),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Speichern, eMenuConstants.cMenu_Auswertung_PrintPreview, Sub() Page.ShowPrintPreview(), HasChart, Parent:=eMenuConstants.cMenu_Auswertung_MenuPrint),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Layout, eMenuConstants.cMenu_Auswertung_Symbolleiste, Sub() Page.ChartControl.ShowToolbar = Not Page.ChartControl.ShowToolbar, HasChart, Function() Page.ChartControl.ShowToolbar),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Format, eMenuConstants.cMenu_Auswertung_Font_Increase, Sub() Page.AxisFontSize_Increase(), HasChart),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Format, eMenuConstants.cMenu_Auswertung_Font_Decrease, Sub() Page.AxisFontSize_Decrease(), HasChart),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Format, eMenuConstants.cMenu_Auswertung_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(400, True), HasGrid),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Pruefung, eMenuConstants.cMenu_Auswertung_Datenpruefung, Sub() Menu_Clicked(eMenuConstants.cMenu_Import_CheckDataBase)),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Pruefung, eMenuConstants.cMenu_Auswertung_Pruefung_ShowDetails, Sub()
                                                                                                                    ' Flips between joined and plain display of the
                                                                                                                    ' check results and redraws the internal check table
                                                                                                                    ' at once; the checked-state delegate returns Not
                                                                                                                    ' IsShowJoinedData, so the button shows as checked
                                                                                                                    ' while the joined view is off.
                                                                                                                    Page.IsShowJoinedData = Not Page.IsShowJoinedData
                                                                                                                    Page.DoShowTable(eAnalysisType.CheckDatabase_Intern)
                                                                                                                End Sub, HasCheck, Function() Not Page.IsShowJoinedData),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Pruefung, eMenuConstants.cMenu_Auswertung_Pruefung_Pruefbericht_Short, Sub() Page.CheckData_ShowReport(False), HasCheck, Parent:=eMenuConstants.cMenu_Auswertung_Pruefung_Pruefbericht),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Pruefung, eMenuConstants.cMenu_Auswertung_Pruefung_Pruefbericht_Details, Sub() Page.CheckData_ShowReport(True), HasCheck, Parent:=eMenuConstants.cMenu_Auswertung_Pruefung_Pruefbericht),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Pruefung, eMenuConstants.cMenu_Auswertung_Pruefung_AddKorrekturListe, Sub() Page.CheckData_CreateKorrekturItems(Page.IsShowJoinedData), HasCheck),
            Cmd(eMenuConstants.cRibbon_Group_Auswertung_Pruefung, eMenuConstants.cMenu_Auswertung_Pruefung_ClearKorrekturListe, Sub()
                                                                                                                          ' Only a Yes answer deletes the correction items.
                                                                                                                          ' This command has no HasCheck predicate, so it
                                                                                                                          ' remains available when the page has no errors
                                                                                                                          ' table.
                                                                                                                          If MessageBox.Show(Me, "Möchten Sie alle Korrekturelemente löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Page.CheckData_DeleteKorrekturItems()
                                                                                                                      End Sub)}
        ' All commands above go to AddRibbonTab together under the caption "Auswertung".
        AddRibbonTab(Page, "Auswertung", Commands)

        ' The field names are qualified with tblDaten because SearchGUIDs inserts them verbatim
        ' into the SQL filter of the Liste page.
        AddHandler Page.SearchBeobachtungen, Sub(GUIDs_Daten) SearchGUIDs("tblDaten.GUID_Daten", GUIDs_Daten)
        AddHandler Page.SearchOrte, Sub(GUIDs_Ort) SearchGUIDs("tblDaten.GUID_Ort", GUIDs_Ort)
    End Sub

    ''' <summary>An analysis command: the analysis's wizard, then the analysis on the observations of its data source (with
    ''' "Gesamte Datenbank" all of tblDaten, otherwise, and for an analysis without a choice of its own, those listed in the
    ''' Liste page; SPA on the places its wizard chose); a failed analysis shows its message.</summary>
    Private Function AnalysisCmd(Page As ctlAnalysis, Group As eMenuConstants, Command As eMenuConstants, Type As eAnalysisType, Optional Parent As eMenuConstants = 0) As PageCommand
        ' The command's action runs in this order: reset the data source, run the wizard, collect
        ' GUIDs, analyse. Each step depends on the one before it.
        Return Cmd(Group, Command, Sub()
                                       Page.DataSourceMode = eDataSourceMode.ActiveFilter
                                       ' A cancelled wizard ends the command before the GUID list
                                       ' is cleared, so the previous analysis's GUIDs remain on
                                       ' the page.
                                       If Not Page.ShowAssistent(Type) Then Exit Sub
                                       Dim Liste As Control = Nothing
                                       ' For SPABrutbestandszahlen the GUID list is neither
                                       ' cleared nor filled here.
                                       If Type <> eAnalysisType.SPABrutbestandszahlen Then
                                           ' Cleared first so GUIDs from an earlier analysis are
                                           ' not mixed into this one.
                                           Page.ClearGUIDs()
                                           If Page.DataSourceMode = eDataSourceMode.DataBase Then
                                               ' In database mode GUIDs are loaded only when the
                                               ' page reports that this analysis type cannot work
                                               ' without them; then one query loads the GUID_Daten
                                               ' of every row of tblDaten.
                                               If Not Page.CanWorkDataBaseWithoutGUIDs(Type) Then Page.GUIDs.AddDataTable(_App.Database.GetDataset("SELECT GUID_Daten FROM tblDaten").Tables(0), "GUID_Daten")
                                           ElseIf _Pages.TryGetValue(ShortcutBar.eModule.Liste, Liste) Then
                                               ' Otherwise the observations currently shown by the
                                               ' Liste page's filter are added one by one; for
                                               ' example, a filter showing 3 observations yields 3
                                               ' GUIDs. If no Liste page is in _Pages, the list
                                               ' stays empty.
                                               For Each Item In CType(Liste, ctlListe).FilterdListItems : Page.AddGUID(Item.GUID_Daten) : Next
                                           End If
                                       End If
                                       ' The 0 is passed unchanged to DoAnalysis. A message box
                                       ' appears only when DoAnalysis returns False and
                                       ' LastErrorMsg is not empty; a failure with an empty
                                       ' message stays silent.
                                       If Not Page.DoAnalysis(Type, 0) AndAlso Page.LastErrorMsg <> "" Then MessageBox.Show(Me, Page.LastErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                   End Sub, Parent:=Parent)
    End Function

    ''' <summary>Lists in the Liste page the observations whose field (GUID_Daten or GUID_Ort) is one of the given GUIDs.</summary>
    Private Sub SearchGUIDs(FieldName As String, GUIDs As List(Of String))
        ' A null or empty list returns at once, which also keeps an empty "IN ()" clause out of
        ' the filter.
        If GUIDs Is Nothing OrElse GUIDs.Count = 0 Then Exit Sub
        ' The GUIDs are joined with commas and the joined string goes to FormatGUID together with
        ' the database's OLE DB connection; its result is used as is between the parentheses. For
        ' example, two GUIDs give the input "g1,g2".
        Dim Values = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(String.Join(",", GUIDs), _App.Database.OLEDBConnection)
        ' Navigate returns the Liste page, which is cast to ctlListe. With FieldName
        ' "tblDaten.GUID_Ort", the user-SQL filter reads "tblDaten.GUID_Ort IN (" followed by the
        ' formatted values and ")".
        CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(eFilterModus.BenutzerSQL, FieldName & " IN (" & Values & ")")
    End Sub

End Class
