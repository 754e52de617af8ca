' Builds two grid analyses for one LRT type and exports whatever table the grid currently shows to
' a spreadsheet. Both analyses follow the same path: they return early if work is already running,
' there is no connection or the inputs fail validation, then call Analysis_Start and build an
' all-string DataTable. They fill it row by row while stepping ProgressBar and pumping DoEvents,
' then bind it to GridControl and call Analysis_Stop. They share the one-time _IsFirstLoad binding
' step, and ExportToXLSX depends on the table they leave bound to the grid.
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Partial Public Class ctlFFHAnalysisLRT
    Inherits ctlBase

    ''' <summary>
    ''' Lists each assessment criterion of the single location GUID_Ort for the selected year,
    ''' followed by four summary rows for the habitat, species, impairment and overall ratings.
    ''' </summary>
    Public Sub DoTool_Datenausgabe_Bewertungen() 'eFFHLRTAnalysisTool = 5
        If _DoWork Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return
        If Not EingabenGueltig(eFFHLRTAnalysisTool.DatenausgabeBewertungen, Nothing) Then Return

        ' Period label built from the data period start and end years, each shifted by one; if
        ' those functions return 2018 and 2024, the label reads "2019 - 2025".
        Dim sAusgabeJahr As String = CStr(Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1) & " - " & CStr(Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
        ' Display name of the LRT type, looked up from tblFFHLRT by ID_LRT and reused unchanged in
        ' every output row.
        Dim sLRT_Typ As String = CStr(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & CStr(ID_LRT), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))

        Analysis_Start()

        ' The grid is switched in and the Sankey diagram hidden, and Refresh is called before the
        ' long loop so the change is painted before work starts.
        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Refresh()

        ' Every column is typed as String, so ratings and values end up in the grid and the export
        ' as text, not numbers.
        Dim DTAnalyse As New DataTable
        Dim DTCol As DataColumn = Nothing
        DTCol = New DataColumn("LRT-Typ")
        DTCol.DataType = System.Type.GetType("System.String")
        DTAnalyse.Columns.Add(DTCol)
        DTCol = New DataColumn("Zeitraum")
        DTCol.DataType = System.Type.GetType("System.String")
        DTAnalyse.Columns.Add(DTCol)
        DTCol = New DataColumn("Name Untersuchungsgebiet")
        DTCol.DataType = System.Type.GetType("System.String")
        DTAnalyse.Columns.Add(DTCol)
        DTCol = New DataColumn("Bewertungsmerkmal")
        DTCol.DataType = System.Type.GetType("System.String")
        DTAnalyse.Columns.Add(DTCol)
        DTCol = New DataColumn("Bewertung")
        DTCol.DataType = System.Type.GetType("System.String")
        DTAnalyse.Columns.Add(DTCol)
        DTCol = New DataColumn("Wert")
        DTCol.DataType = System.Type.GetType("System.String")
        DTAnalyse.Columns.Add(DTCol)

        Dim LRTOrt As New clsFFHLRTMonitoringOrt(_App, ID_LRT, _Mode, GUID_Ort)
        Dim ChildOrte As clsFFHLRTMonitoringOrte = Nothing
        If IsUsePartPlaces Then ChildOrte = LRTOrt.ChildOrte
        ' The criterion rows for the selected year come from the first table of this dataset, and
        ' its row count drives both the loop and the progress range.
        Dim LRTItems As clsFFHKBSLRTItems = LRTOrt.FFHKBSLRTItems(Jahr)

        With ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            ' Four extra steps cover the four summary rows added after the loop; with 10 criterion
            ' rows the bar runs from 0 to 14.
            .Properties.Maximum = LRTItems.Dataset.Tables(0).Rows.Count + 4
        End With

        For Each DRItem As DataRow In LRTItems.Dataset.Tables(0).Rows
            ' Cancellation is checked once per criterion row; on cancel the partly filled table is
            ' dropped and the grid is not rebound.
            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If
            ProgressBar.Position += ProgressBar.Properties.Step
            ProgressBar.Refresh()
            ' DoEvents lets the progress bar repaint and lets a cancel request arrive between
            ' rows.
            System.Windows.Forms.Application.DoEvents()

            ' Three cases, with nulls read as 0 through NZ. If both ratings are 0, the row says "-
            ' keine Angabe -". If there is no expert rating or it equals the standard one, only
            ' the standard text is shown. Otherwise the standard text is followed by the expert
            ' text in parentheses. Example: Bewertung 0 and Bewertung_Gutachterlich 2 fail the
            ' first two tests and fall into the third case.
            If CInt(clsGlobalFunctions.NZ(DRItem.Item("Bewertung"), 0)) = 0 AndAlso CInt(clsGlobalFunctions.NZ(DRItem.Item("Bewertung_Gutachterlich"), 0)) = 0 Then
                Dim DR_Neu As DataRow = DTAnalyse.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    ' UGSpaltenFuellen fills the location name column from the location object; it
                    ' is called for each added row in both analyses.
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(DRItem.Item("Kriterium"), "")
                    .Item("Bewertung") = "- keine Angabe -"
                    .Item("Wert") = ""
                End With
            ElseIf CInt(clsGlobalFunctions.NZ(DRItem.Item("Bewertung_Gutachterlich"), 0)) = 0 OrElse CInt(clsGlobalFunctions.NZ(DRItem.Item("Bewertung_Gutachterlich"), 0)) = CInt(clsGlobalFunctions.NZ(DRItem.Item("Bewertung"), 0)) Then
                Dim DR_Neu As DataRow = DTAnalyse.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(DRItem.Item("Kriterium"), "")
                    .Item("Bewertung") = clsGlobalFunctions.NZ(DRItem.Item("Bewertung_Text"), "")
                    .Item("Wert") = clsGlobalFunctions.NZ(DRItem.Item("Wert_Text"), "")
                End With
            Else
                Dim DR_Neu As DataRow = DTAnalyse.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(DRItem.Item("Kriterium"), "")
                    .Item("Bewertung") = CStr(clsGlobalFunctions.NZ(DRItem.Item("Bewertung_Text"), "")) & " (" & CStr(clsGlobalFunctions.NZ(DRItem.Item("Bewertung_Gutachterlich_Text"), "")) & ")"
                    .Item("Wert") = clsGlobalFunctions.NZ(DRItem.Item("Wert_Text"), "")
                End With
            End If
        Next
        '-------------------------------------------
        With ProgressBar
            ' One progress step per summary row, matching the extra four in the maximum.
            .Position += .Properties.Step
            .Refresh()
            System.Windows.Forms.Application.DoEvents()
        End With
        ' The summary rows take Bewertung_Text from Standardbewertung for the selected year and
        ' group, and leave Wert empty.
        Dim DRNeueBewertungen As DataRow = DTAnalyse.Rows.Add()
        With DRNeueBewertungen
            .Item("LRT-Typ") = sLRT_Typ
            .Item("Zeitraum") = sAusgabeJahr
            UGSpaltenFuellen(DRNeueBewertungen, LRTOrt.Ort)
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Habitatstrukturen"
            .Item("Bewertung") = LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Habitatstrukturen).Bewertung_Text
            .Item("Wert") = ""
        End With
        '-------------------------------------------
        With ProgressBar
            .Position += .Properties.Step
            .Refresh()
            System.Windows.Forms.Application.DoEvents()
        End With
        DRNeueBewertungen = DTAnalyse.Rows.Add()
        With DRNeueBewertungen
            .Item("LRT-Typ") = sLRT_Typ
            .Item("Zeitraum") = sAusgabeJahr
            UGSpaltenFuellen(DRNeueBewertungen, LRTOrt.Ort)
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Arteninventar"
            .Item("Bewertung") = LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Arteninventar).Bewertung_Text
            .Item("Wert") = ""
        End With
        '-------------------------------------------
        With ProgressBar
            .Position += .Properties.Step
            .Refresh()
            System.Windows.Forms.Application.DoEvents()
        End With
        DRNeueBewertungen = DTAnalyse.Rows.Add()
        With DRNeueBewertungen
            .Item("LRT-Typ") = sLRT_Typ
            .Item("Zeitraum") = sAusgabeJahr
            UGSpaltenFuellen(DRNeueBewertungen, LRTOrt.Ort)
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Beeinträchtigungen"
            .Item("Bewertung") = LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Beeintraechtigungen).Bewertung_Text
            .Item("Wert") = ""
        End With
        '-------------------------------------------
        With ProgressBar
            .Position += .Properties.Step
            .Refresh()
            System.Windows.Forms.Application.DoEvents()
        End With
        DRNeueBewertungen = DTAnalyse.Rows.Add()
        With DRNeueBewertungen
            .Item("LRT-Typ") = sLRT_Typ
            .Item("Zeitraum") = sAusgabeJahr
            UGSpaltenFuellen(DRNeueBewertungen, LRTOrt.Ort)
            ' Unlike the other summary rows, this label carries the selected year itself rather
            ' than a group name.
            .Item("Bewertungsmerkmal") = "Gesamtbewertung " & CStr(Jahr)
            .Item("Bewertung") = LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.gesamtLRT_EHZ).Bewertung_Text
            .Item("Wert") = ""
        End With
        '-------------------------------------------

        GridControl.BeginUpdate()

        ' On the first analysis only, the master-data table for monitoring criteria is bound and
        ' immediately unbound before the real data. _IsFirstLoad is shared with
        ' DoTool_Datenqualitaet, so whichever tool runs first does this once.
        If _IsFirstLoad Then
            Dim MasterDataMerkmale As New clsMasterData(_App, eMasterData.FFHLRTMonitoringMerkmale)
            GridControl.DataSource = MasterDataMerkmale.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        ' Styling and binding happen between BeginUpdate and EndUpdate so the grid repaints once
        ' with the new table.
        SetGridStyle()
        GridControl.SetDataSource(DTAnalyse, False, True)
        GridControl.EndUpdate(True)
        GridControl.SpaltenbreitenAutomatischAnpassen(400)

        GridControl.Refresh()

        Analysis_Stop()
    End Sub

    ''' <summary>
    ''' Checks every location in Orte for criterion findings and missing total ratings, then appends
    ''' a separate block listing the locations with no findings at all.
    ''' </summary>
    Public Sub DoTool_Datenqualitaet() 'eFFHLRTAnalysisTool = 4
        If _DoWork Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return
        ' Inputs are validated against the Auswertung tool settings.
        If Not EingabenGueltig(eFFHLRTAnalysisTool.Auswertung, Nothing) Then Return

        Analysis_Start()

        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Refresh()

        Dim FFHCheckItems As List(Of clsFunctions.udtCheckFFHItems)
        Dim sAusgabeJahr As String = CStr(Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1) & " - " & CStr(Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
        Dim sLRT_Typ As String = CStr(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & CStr(ID_LRT), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))

        ' Collects the locations for which no row was written in this run; they form the closing
        ' "Vollständige Orte" block.
        Dim NoErrorOrt As New List(Of clsOrt)
        Dim NoErrorFound As Boolean = True


        Dim DTError As New DataTable
        Dim DTCol As DataColumn = Nothing
        DTCol = New DataColumn("LRT-Typ")
        DTCol.DataType = System.Type.GetType("System.String")
        DTError.Columns.Add(DTCol)
        DTCol = New DataColumn("Zeitraum")
        DTCol.DataType = System.Type.GetType("System.String")
        DTError.Columns.Add(DTCol)
        DTCol = New DataColumn("Name Untersuchungsgebiet")
        DTCol.DataType = System.Type.GetType("System.String")
        DTError.Columns.Add(DTCol)
        DTCol = New DataColumn("Kriterium")
        DTCol.DataType = System.Type.GetType("System.String")
        DTError.Columns.Add(DTCol)
        DTCol = New DataColumn("Hinweis")
        DTCol.DataType = System.Type.GetType("System.String")
        DTError.Columns.Add(DTCol)
        DTCol = New DataColumn("Pflichtangabe")
        DTCol.DataType = System.Type.GetType("System.String")
        DTError.Columns.Add(DTCol)

        Dim LRTs As New List(Of Integer)
        LRTs.Add(ID_LRT)

        With ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            ' The progress range comes from GetNumTotal for this one LRT, the year, all of Orte
            ' and the configured state.
            .Properties.Maximum = GetNumTotal(eFFHLRTAnalysisTool.Auswertung, LRTs, Jahr, 0, False, Orte, _App.System.Bundesland)
        End With

        For Each UGName As String In Orte

            ' Excluded locations get no rows, are not listed as complete and do not advance the
            ' progress bar.
            If IsUGAusgeschlossen(UGName) Then
                Continue For
            End If
            'Datenqualität:
            NoErrorFound = False
            ' NoErrorFound has just been reset to False for this location. Any row added below
            ' sets it to True, so a value still False after all checks puts the location into
            ' NoErrorOrt.
            Dim LRTOrt As New clsFFHLRTMonitoringOrt(_App, ID_LRT, Mode, UGName)

            ' CheckFFHLRTMerkmale returns the findings for this LRT, location, year and state, and
            ' each finding becomes one row.
            FFHCheckItems = Application.NetObjects.Functions.CheckFFHLRTMerkmale(_App, ID_LRT, UGName, Jahr, _App.System.Bundesland)
            For Each CIItem As clsFunctions.udtCheckFFHItems In FFHCheckItems
                Dim DR_Neu As DataRow = DTError.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    .Item("Kriterium") = CIItem.Kriterium
                    .Item("Hinweis") = CIItem.ErrorMessage
                    ' A finding counts as mandatory when its message contains "Pflichtangabe" in
                    ' any letter case; everything else is marked "Nein".
                    If CIItem.ErrorMessage.ToLower.Contains("Pflichtangabe".ToLower) Then
                        .Item("Pflichtangabe") = "Ja"
                    Else
                        .Item("Pflichtangabe") = "Nein"
                    End If
                End With
                NoErrorFound = True
            Next
            ' A Bewertung_Total below 1 is treated as no total rating yet; for example, a total of
            ' 0 adds a row. The four groups are checked independently, so a location can get up to
            ' four such rows, each with Pflichtangabe left empty.
            If LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Habitatstrukturen).Bewertung_Total < 1 Then
                Dim DR_Neu As DataRow = DTError.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    .Item("Kriterium") = "Gesamtbewertung Habitatstrukturen"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                NoErrorFound = True
            End If
            If LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Arteninventar).Bewertung_Total < 1 Then
                Dim DR_Neu As DataRow = DTError.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    .Item("Kriterium") = "Gesamtbewertung Arteninventar"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                NoErrorFound = True
            End If
            If LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Beeintraechtigungen).Bewertung_Total < 1 Then
                Dim DR_Neu As DataRow = DTError.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    .Item("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                NoErrorFound = True
            End If
            If LRTOrt.Standardbewertung(Jahr, eKBSLRTGruppe.gesamtLRT_EHZ).Bewertung_Total < 1 Then
                Dim DR_Neu As DataRow = DTError.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, LRTOrt.Ort)
                    ' This label uses the period text, while the rating output tool labels the
                    ' same row with the year.
                    .Item("Kriterium") = "Gesamtbewertung " & sAusgabeJahr
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                NoErrorFound = True
            End If
            If Not NoErrorFound Then NoErrorOrt.Add(LRTOrt.Ort)

            With ProgressBar
                .Position += .Properties.Step
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End With

        Next

        ' The closing block is written only when at least one location is complete. A blank
        ' separator row is inserted first, but only if finding rows already exist, then a heading
        ' row, then one row per complete location.
        If NoErrorOrt.Count > 0 Then
            If DTError.Rows.Count > 0 Then
                ' Only the first four columns are set to empty strings; Hinweis and Pflichtangabe
                ' stay null in the separator row.
                Dim DR_Neu As DataRow = DTError.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = ""
                    .Item("Zeitraum") = ""
                    .Item("Name Untersuchungsgebiet") = ""
                    .Item("Kriterium") = ""
                End With
            End If

            Dim DR_Leerzeile As DataRow = DTError.Rows.Add()
            With DR_Leerzeile
                .Item("LRT-Typ") = "Vollständige Orte"
                .Item("Zeitraum") = ""
                .Item("Name Untersuchungsgebiet") = ""
                .Item("Kriterium") = ""
            End With

            For Each ZItem As clsOrt In NoErrorOrt
                Dim DR_Neu As DataRow = DTError.Rows.Add()
                With DR_Neu
                    .Item("LRT-Typ") = sLRT_Typ
                    .Item("Zeitraum") = sAusgabeJahr
                    UGSpaltenFuellen(DR_Neu, ZItem)
                    .Item("Kriterium") = "Bewertungen vollständig"
                    .Item("Hinweis") = "Bewertungen vollständig"
                End With
            Next
        End If

        GridControl.BeginUpdate()

        If _IsFirstLoad Then
            Dim MasterDataMerkmale As New clsMasterData(_App, eMasterData.FFHLRTMonitoringMerkmale)
            GridControl.DataSource = MasterDataMerkmale.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If
        SetGridStyle()
        GridControl.SetDataSource(DTError, False, True)
        GridControl.EndUpdate(True)
        GridControl.SpaltenbreitenAutomatischAnpassen(400)

        GridControl.Refresh()

        Analysis_Stop()
    End Sub

    ''' <summary>
    ''' Writes the table bound to the grid to a spreadsheet file, using the grid's current sort
    ''' order and column captions. If FileName is empty or only whitespace, it asks for a target
    ''' with a save dialog.
    ''' </summary>
    Public Sub ExportToXLSX(Optional ByVal FileName As String = "")
        Dim DT As DataTable
        Dim SortString As New StringBuilder
        Dim CheckListColumnName As New List(Of String)
        Dim ColumnName As String = ""
        Dim No As Integer = 0

        ' Nothing is exported unless a grid analysis is shown and bound.
        If Not GridControl.Visible Then Exit Sub
        If GridControl.DataSource Is Nothing Then Exit Sub

        Dim DV As DataView

        If FileName.Trim = "" Then
            Dim saveFileDialog As New SaveFileDialog
            Dim Registry As New NORNERIO.Standard.BaseClasses.clsRegistry
            With saveFileDialog
                .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                .FilterIndex = 1
                .DefaultExt = "*.xlsx"

                ' The last export path is read from the registry, and only its folder is used as
                ' the dialog's starting directory.
                FileName = Registry.Get34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportXLSXFile", "")
                If FileName <> "" Then
                    Dim file As New FileInfo(FileName)
                    FileName = file.DirectoryName
                End If
                .InitialDirectory = FileName

                .Title = "Daten speichern"
                .FileName = "FFH-LRT-Monitoring Auswertung"
                .CheckPathExists = True
                .RestoreDirectory = True

                ' Cancelling the dialog leaves the file system and the stored setting untouched;
                ' the chosen path is saved only after confirmation.
                If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub

                Registry.Save34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportXLSXFile", FileName)
            End With
        End If

        ' An existing target file is deleted first. An IOException ends the export silently, and
        ' the second existence check stops it if the file is still there. This also lets the
        ' existence check after writing tell success from failure.
        If File.Exists(FileName) = True Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
                Exit Sub
            End Try
            If File.Exists(FileName) = True Then Exit Sub
        End If

        ' The bound table is copied so that sorting and renaming columns do not affect the grid's
        ' own data.
        If TypeOf (GridControl.DataSource) Is DataTable Then
            DT = CType(GridControl.DataSource, DataTable).Copy
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Builds a DataView sort expression from the grid's sorted columns in order, skipping
        ' columns not in the table; for example "Zeitraum ASC, Kriterium DESC". With no sorted
        ' columns the string stays empty and the rows keep their original order.
        For Each Spaltenname As String In GridControl.SortierteSpalten
            If Not DT.Columns.Contains(Spaltenname) Then Continue For

            If SortString.Length > 0 Then SortString.Append(", ")
            If GridControl.SpalteSortiertAbsteigend(Spaltenname) Then
                SortString.Append(Spaltenname & " DESC")
            Else
                SortString.Append(Spaltenname & " ASC")
            End If
        Next
        DV = DT.DefaultView
        DV.Sort = SortString.ToString
        ' ToTable produces a new table in the view's order, so the written file follows the grid's
        ' sort rather than the insertion order.
        DT = DV.ToTable()

        ' Columns are renamed to their grid captions and keep their internal names when the
        ' caption is empty. Repeated captions get numeric suffixes: three columns captioned "Wert"
        ' become "Wert", "Wert_2" and "Wert_3". The third one finds "Wert_2" taken, goes round the
        ' loop again and takes "Wert_3".
        For Each DCItem As DataColumn In DT.Columns
            ColumnName = GridControl.SpalteUeberschrift(DCItem.ColumnName).Trim
            If ColumnName = "" Then Continue For

            No = 1
            Do Until CheckListColumnName.Contains(ColumnName) = False
                No += 1
                If CheckListColumnName.Contains(ColumnName & "_" & CStr(No)) = False Then
                    ColumnName = ColumnName & "_" & CStr(No)
                    Exit Do
                End If
            Loop

            CheckListColumnName.Add(ColumnName)
            DCItem.ColumnName = ColumnName
        Next

        ' The table is written as a single sheet named "FFH-LRT-Bewertungen".
        _App.NetObjects.Access.DataTableToExcelFile(DT, FileName, "FFH-LRT-Bewertungen", Nothing)

        ' The old file was removed earlier, so a missing file here means the write did not produce
        ' output.
        If Not File.Exists(FileName) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If DT IsNot Nothing Then
            DT.Dispose()
            DT = Nothing
        End If
        If DV IsNot Nothing Then
            DV.Dispose()
            DV = Nothing
        End If

        ' The confirmation is shown only after the file is confirmed to exist.
        clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung exportiert", "Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub


End Class
End Namespace
