' Fills the analysis control's read-only grid from a DataTable and draws a month phenogram, a
' column chart of observation counts per month from tblDaten. The grid is bound either directly to
' the table or to the simple filter bar's BindingSource, and its context menu strip is built once
' and then reused. The phenogram counts observations in one of two ways. With a GUID list, it
' queries in batched IN clauses; otherwise it queries the whole table. During counting it checks
' _WorkState for a cancel request, drives the shared _Progress window and totals _WorkedItems.
' Chart settings are loaded, given a legend and title, and stored before the series is added.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports System.Text
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Windows.Forms.Chart
Imports System.Drawing.Drawing2D

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

    ' UC specific context menu entries

    Private Sub FillGrid(ByVal oDataTable As DataTable, _
                         ByVal EndUpdate As Boolean, _
                         Optional ByVal UseSimpleFilterBar As Boolean = False, _
                         Optional ByVal ColumnCaptions As Dictionary(Of String, String) = Nothing)

        ' When the filter bar is used, it receives the DataTable, and the grid is later bound to
        ' the bar's BindingSource, so filtering in the bar changes the grid's rows.
        Me.SimpleFilterBar.Visible = UseSimpleFilterBar
        If UseSimpleFilterBar = True Then
            Me.SimpleFilterBar.FieldCaptions = ColumnCaptions
            Me.SimpleFilterBar.SetDataTable(oDataTable, False)
            Me.SimpleFilterBar.SetFocusToFilterText()
            ' Filter text still in the bar from an earlier call is applied again to the new table;
            ' empty or whitespace-only text skips this.
            If Me.SimpleFilterBar.FilterText.Trim <> "" Then
                Me.SimpleFilterBar.ApplyFilterText()
            End If
        End If

        With Me.GridGroupingControl
            ' This BeginUpdate is matched by EndUpdate below only when EndUpdate is True; with
            ' False the grid is left in update mode.
            .BeginUpdate()
            ' Removes grouping and sorting left from an earlier data source before the new one is
            ' bound.
            .TableDescriptor.GroupedColumns.Clear()
            .TableDescriptor.SortedColumns.Clear()
            .ColumnCaptions = ColumnCaptions
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            ' The registry type is the integer value of AnalysisType as text, so each analysis
            ' type gets its own entry under cRegistryName.
            .RegistryType = CInt(AnalysisType).ToString
            .IsSetColumnsPosition = False
            .IsSetColumnsWidth = True
            .IsSetVisibleColumns = False
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
            .InternContextmenuOnHeaders_Enabled = False
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .AllowOptimizeLoadTime = True
            .IsReadOnly = True
            ' The old-style ContextMenu is cleared; the ContextMenuStrip built below is assigned
            ' instead.
            .ContextMenu = Nothing
            If UseSimpleFilterBar = True Then
                .SetDataSource(Me.SimpleFilterBar.BindingSource, False, True)
            Else
                .SetDataSource(oDataTable, False, True)
            End If
        End With

        'Contextmenu aktivieren
        If Me._ContextMenu Is Nothing Then
            ' The strip is created only on the first call; later calls keep the same items and
            ' handlers, so entries are not added twice.
            Me._ContextMenu = New System.Windows.Forms.ContextMenuStrip()
            With Me._ContextMenu
                .DropShadowEnabled = True
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
                .ShowImageMargin = True
                .ShowItemToolTips = True
            End With
            ' Every item and separator is named from its cCMenu_ constant, and all items share the
            ' one Menu_Clicked handler.
            _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu, cCMenu_CopyValue.ToString, "Kopieren", cCMenu_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy), "Kopiert den Wert der Zelle in die Zwischenablage", ToolStripItemDisplayStyle.ImageAndText, New System.EventHandler(AddressOf Menu_Clicked), System.Windows.Forms.Keys.None)
            _App.NetObjects.Controls.AddToolStripSeparator(Me._ContextMenu, cCMenu_ShowBeobachtungen_Seperator.ToString, Nothing)
            _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu, cCMenu_ShowBeobachtungen.ToString, "Beobachtungen anzeigen", cCMenu_ShowBeobachtungen, Nothing, "Beobachtungen zu ausgewählten Fehlern anzeigen", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), System.Windows.Forms.Keys.None)
            _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu, cCMenu_ShowOrte.ToString, "Orte und Gebiete anzeigen", cCMenu_ShowOrte, Nothing, "Orte zu ausgewählten Fehlern anzeigen", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), System.Windows.Forms.Keys.None)
            _App.NetObjects.Controls.AddToolStripSeparator(Me._ContextMenu, cCMenu_Filtermarkierung_Seperator.ToString, Nothing)
            _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu, cCMenu_Filtermarkierung_Set.ToString, "Filtermarkierung einschalten", cCMenu_Filtermarkierung_Set, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Checkbox), "Filtermarkierung für ausgewählte Beobachtungen einschalten", ToolStripItemDisplayStyle.ImageAndText, New System.EventHandler(AddressOf Menu_Clicked), System.Windows.Forms.Keys.None)
            _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu, cCMenu_Filtermarkierung_Clear.ToString, "Filtermarkierung zurücksetzen", cCMenu_Filtermarkierung_Clear, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Checkbox_unchecked), "Filtermarkierung für Beobachtungen zurücksetzen", ToolStripItemDisplayStyle.ImageAndText, New System.EventHandler(AddressOf Menu_Clicked), System.Windows.Forms.Keys.None)
            _App.NetObjects.Controls.AddToolStripSeparator(Me._ContextMenu, cCMenu_SetKorrekturElemente_Seperator.ToString, Nothing)
            _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu, cCMenu_SetKorrekturElemente.ToString, "Korrektureintrag hinzufügen", cCMenu_SetKorrekturElemente, Nothing, "Korrektureintrag hinzufügen", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), System.Windows.Forms.Keys.None)
            Me.GridGroupingControl.ContextMenuStrip = Me._ContextMenu
        End If

        Me.RefreshStyle()

        ' With EndUpdate False, nothing is redrawn and no row is selected here.
        If EndUpdate = True Then
            Me.GridGroupingControl.EndUpdate(True)
            Me.GridGroupingControl.Invalidate()
            ' The first row is selected only if the grid has rows; an empty table leaves no
            ' selection.
            If Me.GridGroupingControl.TableModel.RowCount > 0 Then
                'Erste Zeile selektieren
                Me.GridGroupingControl.SelectRow(0)
            End If
            Me.GridGroupingControl.Refresh()
        End If

    End Sub

#Region "Phänogramm"

    ''' <summary>
    ''' nArt above zero puts that species' display text into the legend. Returns False when there is
    ''' no data to work on or the user cancels, and True once the chart is drawn.
    ''' </summary>
    Private Function Analysis_Phaenogramm_Monat(ByVal nArt As Integer) As Boolean

        ' The array has indices 0 to 12; month numbers 1 to 12 are used directly as indices and
        ' slot 0 stays unused.
        Dim aPhaenogramm_Monat_Paar(12) As Integer
        Dim sDBCondition_Sub As New StringBuilder
        Dim sDBQuery As String = ""
        Dim sArtName As String = ""
        Dim oDataSet As DataSet
        Dim nMonat As Integer, nAnzahl As Integer
        Dim oDiagramm As Syncfusion.Windows.Forms.Chart.ChartSeries
        Dim ii As Integer

        ' Fails only when there are no GUIDs and the source mode is not DataBase; in DataBase mode
        ' an empty list means the whole table is counted.
        If Me._GUIDs.Count = 0 And Not (Me._DataSourceMode = clsEnums.eDataSourceMode.DataBase) Then
            Me.SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        ' _WorkedItems also counts month 0 rows, so the legend's n can be larger than the sum of
        ' the twelve bars.
        Me._WorkedItems = 0

        ' Arrayinhalt vorsorglich löschen
        For ii = 1 To 12
            aPhaenogramm_Monat_Paar(ii) = 0
        Next

        If Me._GUIDs.Count > 0 Then

            If Me._ShowProgress = True Then
                If Me._Progress Is Nothing Then
                    Me._Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                End If
                With Me._Progress
                    .AllowCancel = True
                    .Title = Me._App.Version.AppTitle
                    .MinDoEventsSteps = 10
                    .MinValue = 0
                    .MaxValue = Me._GUIDs.Count
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden verarbeitet... Bitte warten..."
                    .Show(Me._App.System.MainWindow)
                    .Refresh()
                End With
            End If

            ' GUIDs are appended to one IN list, and a query runs when the list grows longer than
            ' cDBQueryLength or the last GUID is reached. For example, three short GUIDs all go
            ' into a single query at ii = 2.
            For ii = 0 To Me._GUIDs.Count - 1

                ' Cancel check on each GUID: the progress window closes, the state goes back to
                ' NoWork and the chart is left untouched.
                If Me._WorkState = eWorkState.CancelQuestioned Then
                    If Not Me._Progress Is Nothing Then
                        Me._Progress.CloseProgress()
                    End If
                    Me._Progress = Nothing
                    Me._WorkState = eWorkState.NoWork
                    Return False
                End If

                ' Only the first GUID of a batch is added without a leading comma.
                If sDBCondition_Sub.ToString = "" Then
                    sDBCondition_Sub.Append(clsGlobalFunctions.FormatGUID(Me._GUIDs(ii), Me._App.Database.OLEDBConnection, ",", True))
                Else
                    sDBCondition_Sub.Append("," & clsGlobalFunctions.FormatGUID(Me._GUIDs(ii), Me._App.Database.OLEDBConnection, ",", True))
                End If

                ' The length is tested after appending, so a batch can exceed cDBQueryLength by
                ' one GUID.
                If sDBCondition_Sub.ToString.Length > cDBQueryLength Or ii = Me._GUIDs.Count - 1 Then

                    ' Monatsübersicht
                    sDBQuery = "SELECT MIN(Monat) AS Monat, COUNT(Monat) AS Anzahl FROM tblDaten WHERE NOT Monat IS NULL AND GUID_Daten IN (" & sDBCondition_Sub.ToString & ") GROUP BY Monat"
                    ' The list is cleared before the query runs, so the next batch starts empty
                    ' even if this query returns nothing.
                    sDBCondition_Sub.Clear()
                    oDataSet = Me._App.NetObjects.Access.GetDataSet(Me._App.Database.OLEDBConnection, _
                                                                    sDBQuery, _
                                                                    Me._App.Database.CommandTimeOut, False, _
                                                                    Me._App.Database.OLEDBTransaction, False, 0)
                    ' A missing or empty result only skips this batch; counts from earlier batches
                    ' are kept.
                    If oDataSet Is Nothing Then Continue For
                    If oDataSet.Tables(0).Rows.Count = 0 Then Continue For
                    For Each oDataRow As DataRow In oDataSet.Tables(0).Rows
                        ' Because of GROUP BY Monat, each row is one month and MIN(Monat) is that
                        ' month. Months outside 0 to 12 are ignored entirely. For example, rows
                        ' (0,2), (3,5) and (13,1) give _WorkedItems 7 and slot 3 = 5. The += adds
                        ' up a month that appears in several batches.
                        nMonat = NZ(oDataRow("Monat"), 0)
                        If nMonat >= 0 And nMonat <= 12 Then
                            Me._WorkedItems += NZ(oDataRow("Anzahl"), 0)
                            nAnzahl = NZ(oDataRow("Anzahl"), 0)
                            If nMonat > 0 And nAnzahl > 0 Then
                                aPhaenogramm_Monat_Paar(nMonat) += nAnzahl
                            End If
                        End If
                    Next

                End If

                If Not Me._Progress Is Nothing Then
                    Me._Progress.PerformStep()
                End If

            Next

        Else

            ' Monatsübersicht
            sDBQuery = "SELECT MIN(Monat) AS Monat, COUNT(Monat) AS Anzahl FROM tblDaten WHERE NOT Monat IS NULL GROUP BY Monat"
            ' One row per distinct month comes back, so the progress maximum below is the number
            ' of distinct months, not observations.
            oDataSet = Me._App.NetObjects.Access.GetDataSet(Me._App.Database.OLEDBConnection, _
                                                            sDBQuery, _
                                                            Me._App.Database.CommandTimeOut, False, _
                                                            Me._App.Database.OLEDBTransaction, False, 0)
            ' With no result or no rows, nothing is counted, and the function still draws twelve
            ' zero bars with n = 0.
            If oDataSet Is Nothing Then
            ElseIf oDataSet.Tables(0).Rows.Count = 0 Then
            Else
                ' In this branch the progress window is shown without checking _ShowProgress.
                If Me._Progress Is Nothing Then
                    Me._Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                End If
                With Me._Progress
                    .AllowCancel = True
                    .Title = Me._App.Version.AppTitle
                    .MinDoEventsSteps = 10
                    .MinValue = 0
                    .MaxValue = oDataSet.Tables(0).Rows.Count
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden verarbeitet... Bitte warten..."
                    .Show(Me._App.System.MainWindow)
                    .Refresh()
                End With

                For Each oDataRow As DataRow In oDataSet.Tables(0).Rows

                    If Me._WorkState = eWorkState.CancelQuestioned Then
                        If Not Me._Progress Is Nothing Then
                            Me._Progress.CloseProgress()
                        End If
                        Me._Progress = Nothing
                        Me._WorkState = eWorkState.NoWork
                        Return False
                    End If

                    nMonat = NZ(oDataRow("Monat"), 0)
                    If nMonat >= 0 And nMonat <= 12 Then
                        Me._WorkedItems += NZ(oDataRow("Anzahl"), 0)
                        nAnzahl = NZ(oDataRow("Anzahl"), 0)
                        If nMonat > 0 And nAnzahl > 0 Then
                            aPhaenogramm_Monat_Paar(nMonat) += nAnzahl
                        End If
                    End If

                    If Not Me._Progress Is Nothing Then
                        Me._Progress.PerformStep()
                    End If

                Next

            End If

        End If

        If Not Me._Progress Is Nothing Then
            Me._Progress.CloseProgress()
        End If

        Me._Progress = Nothing

        Me.ChartControl.BeginUpdate()

        ' ChartColumn defaults to the current series count, which becomes the index of the series
        ' added below. For example, two existing series give index 2 and legend slot 2.
        Dim ChartColumn As Integer = Me.ChartControl.Series.Count

        ' Einstellungen zum Diagramm laden
        Me._App.Optionen.ChartSettings.LoadData()

        ' Unless adding to the chart, all series are removed and the new one goes to index 0.
        If Not Me._IsAddSerieToChart = True Then
            Me.ChartControl.Series.Clear()
            ChartColumn = 0
            Select Case Me._App.Optionen.ChartSettings.Diagrammtyp
                ' set aside: no spline/clustered eDiagrammTyp in this version
'                Case clsEnums.eDiagrammTyp.SuperimposedSmoothSplines,
'                     clsEnums.eDiagrammTyp.SuperimposedSplines
'                    Me._App.Optionen.ChartSettings.Diagrammtyp = clsEnums.eDiagrammTyp.ClusteredColumn
            End Select
        End If

        Me._App.Optionen.ChartSettings.LegendenText(ChartColumn) = "Phänogramm (n = " & Me.WorkedItems & ")"

        If nArt > 0 Then
            ' The species name replaces the generic legend text only if it is not empty.
            sArtName = Me._App.NetObjects.ArtData.ArtData(nArt).DisplayText
            If sArtName <> "" Then
                Me._App.Optionen.ChartSettings.LegendenText(ChartColumn) = sArtName & " (n = " & Me.WorkedItems & ")"
            End If
        End If

        ' Title and legend are set after LoadData and saved with Store, so they overwrite the
        ' loaded values for this chart.
        Me._App.Optionen.ChartSettings.Diagrammtitel = "Phänogramm (" & "Monat" & ")"
        Me._App.Optionen.ChartSettings.Store()

        ' Diagramm
        oDiagramm = New Syncfusion.Windows.Forms.Chart.ChartSeries("Phänogramm")
        With oDiagramm
            ' Every month from 1 to 12 gets a point, and months without observations appear as
            ' zero-height bars.
            For ii = 1 To 12
                .Points.Add(ii, aPhaenogramm_Monat_Paar(ii))
            Next
            .Name = "Phänogramm"
            .Type = ChartSeriesType.Column
            .Text = .Name
        End With

        Me._ChartAusrichtung = eAusrichtung.Hoch
        ' Grouping labels from an earlier chart are removed so they do not appear on the month
        ' axis.
        Me.ChartControl.Axes(0).GroupingLabels.Clear()
        With Me.ChartControl
            .Series.Add(oDiagramm)
            .Titles(0).Font = New System.Drawing.Font("Verdana", 12.0!, FontStyle.Bold)
            .Font = New System.Drawing.Font("Verdana", 7.0!, FontStyle.Regular)
            Me.LegendenPosition()
            If Me._App.Optionen.ChartSettings.IsGradientBackColor = True Then
                .BackInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, Me._App.Optionen.ChartSettings.ChartBackColor, System.Drawing.Color.White)
            Else
                .BackInterior = New Syncfusion.Drawing.BrushInfo(Me._App.Optionen.ChartSettings.ChartBackColor)
            End If
            .ChartArea.BackInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.BackwardDiagonal, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent)
            .ChartInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.BackwardDiagonal, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent)
            .BorderAppearance.SkinStyle = Syncfusion.Windows.Forms.Chart.ChartBorderSkinStyle.None
            .SmoothingMode = SmoothingMode.AntiAlias

            .ChartArea.PrimaryXAxis.HidePartialLabels = True

            .ElementsSpacing = 5
            ' Indexed places the points by their order in the series, one slot per month.
            .Indexed = True
            .ShowToolTips = True

            ' Series(ChartColumn) refers to the series just added, since ChartColumn equals the
            ' count before Add.
            .Series(ChartColumn).Style.Border.Color = Color.Transparent 'Balken Rahmenfarbe

            .PrimaryXAxis.HidePartialLabels = True
            .PrimaryYAxis.HidePartialLabels = True

            .PrimaryXAxis.DrawGrid = False

            ' Month labels on the X axis are rotated 270 degrees and therefore read vertically.
            .PrimaryXAxis.LabelRotate = True
            .PrimaryXAxis.LabelRotateAngle = 270

            .PrimaryXAxis.Title = "Monat"
            .PrimaryYAxis.Title = "Beobachtungen"

        End With

        If Not Me._Progress Is Nothing Then
            Me._Progress.CloseProgress()
        End If
        Me._Progress = Nothing
        ' Matches the BeginUpdate above, so all chart changes appear together.
        Me.ChartControl.EndUpdate()

        Return True

    End Function

#End Region

End Class
