' Builds two tabular reports for the grid of the habitat-type analysis control and exports the
' grid to an Excel file. DoTool_Datenausgabe_Bewertungen lists each rating criterion and four
' overall ratings for one selected site. DoTool_Datenqualitaet lists the problems and missing
' overall ratings for every selected site, then the sites with none. Both run the same sequence:
' they check the selection, call Analysis_Start, fill a DataTable of string columns while stepping
' the progress bar, bind it to GridControl and call Analysis_Stop. ExportToXLS writes whatever the
' grid currently shows, and ExpandLastColumn uses a flag field so it is not entered again while it
' runs.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.BaseRoutines
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports Syncfusion.GroupingGridExcelConverter
Imports Syncfusion.Windows.Forms.Grid.Grouping

Imports DevExpress.Data.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.Sankey
Imports DevExpress.XtraCharts.Sankey


Partial Public Class ctlFFHAnalysisLRT
    Inherits System.Windows.Forms.UserControl

#Region " Tool "
    ''' <summary>
    ''' Fills the grid with one row per rating criterion of the selected place for Jahr, followed by
    ''' four overall rating rows; requires a habitat type (ID_LRT) and a place GUID.
    ''' </summary>
    Public Sub DoTool_Datenausgabe_Bewertungen()
        Dim xOrte As NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTMonitoringOrte = Nothing
        Dim xOrt As NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTMonitoringOrt
#Region " Checks "
        ' Silently does nothing while another analysis is running (_DoWork) or without a database
        ' connection; a missing selection gets a message instead.
        If _DoWork = True Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If ID_LRT = 0 Then
            MessageBox.Show("Bitte wählen Sie einen LRT-Typ aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If GUID_Ort.Trim = "" Then
            MessageBox.Show("Bitte wählen Sie ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
#End Region

        ' Both period years are shifted by one; if the period functions returned 2012 and 2017,
        ' the text would be "2013 - 2018".
        Dim xPeriod As String = CStr(Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1) & " - " & CStr(Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
        ' Reads the habitat type's display name once; it fills the LRT-Typ column of every row.
        Dim xLRT As String = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT,
                                                              Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

        ' Grid and Sankey diagram share the same area, so the grid is shown and the diagram
        ' hidden, and Refresh repaints before the long loop starts.
        Analysis_Start()
        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Refresh()


        Dim xDataTable As DataTable
        Dim xDataColumn As DataColumn
        Dim xRow As DataRow

        ' Every column is a string, so ratings and values are written as display text, not
        ' numbers.
        xDataTable = New DataTable

        xDataColumn = New DataColumn("LRT-Typ")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Zeitraum")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Name Untersuchungsgebiet")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Bewertungsmerkmal")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Bewertung")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Wert")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)


        ' The place object supplies both the criterion rows for Jahr and the overall ratings used
        ' after the loop.
        xOrt = New clsFFHLRTMonitoringOrt(_App, ID_LRT, _Mode, GUID_Ort)
        If IsUsePartPlaces = True Then xOrte = xOrt.ChildOrte

        Dim xFFHKBSLRTItems = xOrt.FFHKBSLRTItems(Jahr)

        ' Maximum is the criterion count plus 4: one step per criterion, one after the loop and
        ' one after each of the first three overall rows; the last overall row adds no step.
        With ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            .Maximum = xFFHKBSLRTItems.Dataset.Tables(0).Rows.Count + 4
        End With

        For Each xRow0 As DataRow In xFFHKBSLRTItems.Dataset.Tables(0).Rows
            ' Cancelling stops the analysis and leaves the grid unchanged, because the table is
            ' bound only at the end.
            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If
            ProgressBar.PerformStep()
            ProgressBar.Refresh()
            ' DoEvents lets the form repaint the progress bar and process a cancel click between
            ' rows.
            System.Windows.Forms.Application.DoEvents()


            ' Three cases, where NZ's fallback of 0 counts as no rating: both the standard and the
            ' expert rating are 0 gives "- keine Angabe -" with an empty value; an expert rating
            ' of 0 or equal to the standard rating shows only the standard text; otherwise both
            ' are shown.
            If CObj(NZ(xRow0("Bewertung"), 0)) = 0 AndAlso CObj(NZ(xRow0("Bewertung_Gutachterlich"), 0)) = 0 Then
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    .Item("Bewertungsmerkmal") = NZ(xRow0("Kriterium"), "")
                    .Item("Bewertung") = "- keine Angabe -"
                    .Item("Wert") = ""
                End With
            ElseIf CObj(NZ(xRow0("Bewertung_Gutachterlich"), 0)) = 0 OrElse CObj(NZ(xRow0("Bewertung_Gutachterlich"), 0)) = CObj(NZ(xRow0("Bewertung"), 0)) Then
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    .Item("Bewertungsmerkmal") = NZ(xRow0("Kriterium"), "")
                    .Item("Bewertung") = NZ(xRow0("Bewertung_Text"), "")
                    .Item("Wert") = NZ(xRow0("Wert_Text"), "")
                End With
            Else
                ' Expert rating differs from the standard one, e.g. standard 2 and expert 3: the
                ' cell holds Bewertung_Text followed by Bewertung_Gutachterlich_Text in
                ' parentheses.
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    .Item("Bewertungsmerkmal") = NZ(xRow0("Kriterium"), "")
                    .Item("Bewertung") = NZ(xRow0("Bewertung_Text"), "") & " (" & NZ(xRow0("Bewertung_Gutachterlich_Text"), "") & ")"
                    .Item("Wert") = NZ(xRow0("Wert_Text"), "")
                End With
            End If
        Next
        ProgressBar.PerformStep()
        ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        'Gesamtbewertung Habitatstrukturen
        xRow = xDataTable.Rows.Add
        ' The four overall rows take their text from Standardbewertung for the respective group
        ' and year and leave the Wert column empty.
        With xRow
            .Item("LRT-Typ") = xLRT
            .Item("Zeitraum") = xPeriod
            .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Habitatstrukturen"
            .Item("Bewertung") = xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen).Bewertung_Text
            .Item("Wert") = ""
        End With
        ProgressBar.PerformStep()
        ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()


        'Gesamtbewertung Arteninventar
        xRow = xDataTable.Rows.Add
        With xRow
            .Item("LRT-Typ") = xLRT
            .Item("Zeitraum") = xPeriod
            .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Arteninventar"
            .Item("Bewertung") = xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Arteninventar).Bewertung_Text
            .Item("Wert") = ""
        End With
        ProgressBar.PerformStep()
        ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        'Gesamtbewertung Beeinträchtigungen
        xRow = xDataTable.Rows.Add
        With xRow
            .Item("LRT-Typ") = xLRT
            .Item("Zeitraum") = xPeriod
            .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Beeinträchtigungen"
            .Item("Bewertung") = xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
            .Item("Wert") = ""
        End With
        ProgressBar.PerformStep()
        ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        'Gesamtbewertung 
        xRow = xDataTable.Rows.Add
        With xRow
            .Item("LRT-Typ") = xLRT
            .Item("Zeitraum") = xPeriod
            .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
            ' Here the label uses the single year Jahr; the data quality report labels the same
            ' row with the period text.
            .Item("Bewertungsmerkmal") = "Gesamtbewertung " & Jahr
            .Item("Bewertung") = xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Jahr).Bewertung_Text
            .Item("Wert") = ""
        End With

        ' Grid changes are batched between BeginUpdate and EndUpdate so the grid redraws once.
        GridControl.BeginUpdate()
        ' Only on the first run the grid is bound to the master-data table and unbound again at
        ' once; clearing _IsFirstLoad stops this from repeating.
        If _IsFirstLoad Then
            Dim xMasterData = New clsMasterData(_App, eMasterData.FFHKBSLRT)
            GridControl.DataSource = xMasterData.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        ' The style is set before binding the new table, which then replaces any earlier report.
        SetGridStyle()

        GridControl.SetDataSource(xDataTable, False, True)

        GridControl.EndUpdate(True)
        GridControl.Refresh()

        ' Ends the analysis state set by Analysis_Start; every exit after that call must reach
        ' Analysis_Stop.
        Analysis_Stop()
    End Sub

    ''' <summary>
    ''' Fills the grid with data quality findings for every place in Orte: criterion problems,
    ''' missing overall ratings, and finally a list of places with no findings.
    ''' </summary>
    Public Sub DoTool_Datenqualitaet()
#Region " Checks "
        If _DoWork = True Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If ID_LRT = 0 Then
            MessageBox.Show("Bitte wählen Sie einen LRT-Typ aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If Orte.Count = 0 Then
            MessageBox.Show("Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Years below 1753 are rejected with a message before any work starts.
        If Jahr < 1753 Then
            MessageBox.Show("Bitte geben Sie einen Zeitraum aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
#End Region

        Dim xOrt As clsFFHLRTMonitoringOrt

        Analysis_Start()
        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Refresh()

        Dim xPeriod As String = CStr(Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1) & " - " & CStr(Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
        Dim xLRT As String = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT,
                                                              Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

        Dim xDataTable As DataTable
        Dim xDataColumn As DataColumn
        Dim xRow As DataRow
        ' Names of places for which no finding row was added; they form the closing "Vollständige
        ' Orte" list.
        Dim xOKOrt As New List(Of String)
        ' Per place this flag starts False and is set True whenever a finding row is added for
        ' that place, so False after the checks means the place had no findings.
        Dim xAllOK As Boolean = True

        xDataTable = New DataTable

        xDataColumn = New DataColumn("LRT-Typ")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Zeitraum")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Name Untersuchungsgebiet")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Kriterium")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Hinweis")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)
        xDataColumn = New DataColumn("Pflichtangabe")
        xDataColumn.DataType = System.Type.GetType("System.String")
        xDataTable.Columns.Add(xDataColumn)

        ' GetNumTotal takes a list of habitat types, so the single selected type is wrapped in
        ' one.
        Dim xLRTen As New List(Of Integer)
        xLRTen.Add(ID_LRT)

        With ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' The progress bar advances once per place, so the total is taken from GetNumTotal for
            ' this tool, type, year, places and federal state.
            .Maximum = GetNumTotal(eFFHLRTAnalysisTool.Datenqualität, xLRTen, Jahr, 0, False, Orte, _App.System.Bundesland)
        End With

        For Each xGUID_Ort In Orte
            ' Reset for each place so findings of an earlier place do not carry over.
            xAllOK = False

            xOrt = New clsFFHLRTMonitoringOrt(_App, ID_LRT, Mode, xGUID_Ort)

            ' Each returned item gives a criterion and an error message, and each becomes one grid
            ' row.
            Dim xProbleme = Application.NetObjects.Functions.CheckFFHLRTMerkmale(_App, ID_LRT, xGUID_Ort, Jahr, _App.System.Bundesland)
            For Each xItem In xProbleme
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    .Item("Kriterium") = xItem.Kriterium
                    .Item("Hinweis") = xItem.ErrorMessage
                    ' The comparison ignores case, so a message containing "pflichtangabe" in any
                    ' spelling marks the row as a mandatory field.
                    If xItem.ErrorMessage.ToLower.Contains("Pflichtangabe".ToLower) Then
                        .Item("Pflichtangabe") = "Ja"
                    Else
                        .Item("Pflichtangabe") = "Nein"
                    End If
                End With
                xAllOK = True
            Next

            'Gesamtbewertung Habitatstrukturen
            If xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen).Bewertung_Total < 1 Then
                ' An overall rating total below 1 counts as missing; these rows leave
                ' Pflichtangabe empty.
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    .Item("Kriterium") = "Gesamtbewertung Habitatstrukturen"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                xAllOK = True
            End If

            'Gesamtbewertung Arteninventar
            If xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Arteninventar).Bewertung_Total < 1 Then
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    .Item("Kriterium") = "Gesamtbewertung Arteninventar"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                xAllOK = True
            End If

            'Gesamtbewertung Beeinträchtigungen
            If xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Total < 1 Then
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    .Item("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                xAllOK = True
            End If

            'Gesamtbewertung 
            If xOrt.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Jahr).Bewertung_Total < 1 Then
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOrt.Ort.Ortsbezeichnung
                    ' This row is labelled with the period text, e.g. "Gesamtbewertung 2013 -
                    ' 2018".
                    .Item("Kriterium") = "Gesamtbewertung " & xPeriod
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                xAllOK = True
            End If

            ' Only places where none of the checks above added a row are listed as complete.
            If xAllOK = False Then xOKOrt.Add(xOrt.Ort.Ortsbezeichnung)

            ProgressBar.PerformStep()
            ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()
        Next

        ' The completion block appears only if at least one place had no findings.
        If xOKOrt.Count > 0 Then
            ' A blank separator row is inserted only when findings are already above it, so a
            ' report with no findings starts directly with the heading row.
            If xDataTable.Rows.Count > 0 Then
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = ""
                    .Item("Zeitraum") = ""
                    .Item("Name Untersuchungsgebiet") = ""
                    .Item("Kriterium") = ""
                End With
            End If
            ' Heading row placed in the LRT-Typ column, with the other columns blank.
            xRow = xDataTable.Rows.Add
            With xRow
                .Item("LRT-Typ") = "Vollständige Orte"
                .Item("Zeitraum") = ""
                .Item("Name Untersuchungsgebiet") = ""
                .Item("Kriterium") = ""
            End With
            ' One row per complete place, with the same text in Kriterium and Hinweis.
            For Each xOK In xOKOrt
                xRow = xDataTable.Rows.Add
                With xRow
                    .Item("LRT-Typ") = xLRT
                    .Item("Zeitraum") = xPeriod
                    .Item("Name Untersuchungsgebiet") = xOK
                    .Item("Kriterium") = "Bewertungen vollständig"
                    .Item("Hinweis") = "Bewertungen vollständig"
                End With
            Next
        End If

        GridControl.BeginUpdate()
        If _IsFirstLoad Then
            Dim xMasterData = New clsMasterData(_App, eMasterData.FFHKBSLRT)
            GridControl.DataSource = xMasterData.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        SetGridStyle()

        GridControl.SetDataSource(xDataTable, False, True)

        GridControl.EndUpdate(True)
        GridControl.Refresh()

        Analysis_Stop()
    End Sub

    ''' <summary>
    ''' Widens the last visible grid column so the columns fill the grid width;
    ''' _IsExpandingLastColumn blocks entry into the body while it runs.
    ''' </summary>
    Private Sub ExpandLastColumn()
#Region " Verhindert zyklisches Eintreten in diesen Codeabschnitt "

        If _IsExpandingLastColumn = False Then
            _IsExpandingLastColumn = True

#End Region
#Region " Letzte Spalte verbreitern "

            Dim xGridWidth As Integer = GridControl.Width
            ' Sums the widths of model columns 0 up to the number of visible columns minus one.
            Dim xTotalColWidth As Integer = GridControl.TableModel.ColWidths.GetTotal(0, GridControl.TableDescriptor.VisibleColumns.Count - 1)
            If xTotalColWidth < xGridWidth Then
                If GridControl.TableDescriptor.VisibleColumns.Count > 0 Then
                    Dim xColName As String = GridControl.TableDescriptor.VisibleColumns(GridControl.TableDescriptor.VisibleColumns.Count - 1).Name
                    ' The last visible column's width is set to the remaining gap; with a grid 800
                    ' wide and columns totalling 600, it becomes 800 - 600 - 26 = 174.
                    GridControl.TableDescriptor.Columns(xColName).Width = xGridWidth - xTotalColWidth - 26 '-26 Für Scrollbar
                End If
            End If

#End Region
        End If

        ' The flag is cleared on every exit path, including when no widening was needed.
        _IsExpandingLastColumn = False
    End Sub
#End Region

#Region " Export "
    ''' <summary>
    ''' Exports the visible grid to an Excel file; with no FileName the user picks one in a dialog,
    ''' and the choice is remembered in the registry.
    ''' </summary>
    Public Sub ExportToXLS(Optional ByVal FileName As String = "")
        ' Nothing is exported when the Sankey diagram is shown instead of the grid or no report
        ' has been bound yet.
        If GridControl.Visible = False Then Exit Sub
        If GridControl.DataSource Is Nothing Then Exit Sub

        If FileName.Trim = "" Then
            Dim xSaveFileDialog As New SaveFileDialog
            Dim xRegistry As New NORNERIO.Standard.BaseClasses.clsRegistry

            With xSaveFileDialog
                .Filter = "Microsoft Excel-Dateien (*.xls)|*.xls"
                .FilterIndex = 1
                ' The last export path is stored as a full file name, so only its directory is
                ' used as the dialog's starting folder.
                FileName = xRegistry.Get34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportXLSFile", "")
                If Not FileName = "" Then
                    Dim fi As New System.IO.FileInfo(FileName)
                    FileName = fi.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Daten speichern"
                .FileName = "FFH-LRT-Monitoring Auswertung"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.xls"

                ' Closing the dialog without OK, or an empty file name, ends the export without a
                ' message.
                If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
            End With

            ' Only paths chosen in the dialog are stored; a FileName passed by the caller leaves
            ' the setting unchanged.
            xRegistry.Save34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportXLSFile", FileName)

        End If

        ' An existing file is deleted first; if it is locked (IOException) or still present
        ' afterwards, the export ends without a message.
        If System.IO.File.Exists(FileName) Then
            Try
                System.IO.File.Delete(FileName)
            Catch ex As System.IO.IOException
                Exit Sub
            End Try
            If System.IO.File.Exists(FileName) Then Exit Sub
        End If

        ' Borders, plus/minus buttons, preview rows, styles and caption summaries are left out, so
        ' the sheet holds only the grid's plain data.
        Dim xGroupGridExcelConverter As New GroupingGridExcelConverterControl
        With xGroupGridExcelConverter
            .ExportBorders = False
            .ExportGroupPlusMinus = False
            .ExportPreviewRows = False
            .ExportRecordPlusMinus = False
            .ExportStyle = False

            .ExportCaptionSummary = False
            .HeaderBackColor = Color.Transparent
            ' Writes the grid's current contents, including any grouping or sorting the user
            ' applied.
            .GroupingGridToExcel(GridControl, FileName, Syncfusion.GridExcelConverter.ConverterOptions.Default)
        End With

        ' Success is judged only by the file existing afterwards, which is possible because any
        ' earlier file was removed above.
        If Not System.IO.File.Exists(FileName) Then
            MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#End Region

End Class
