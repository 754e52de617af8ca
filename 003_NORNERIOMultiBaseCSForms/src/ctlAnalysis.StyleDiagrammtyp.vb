' Applies the stored chart settings to this analysis control's chart, or refreshes the grid's
' record count in the status bar, depending on which view the control is showing. RefreshStyle is
' the entry point: it wraps all changes between BeginUpdate and EndUpdate, reloads the chart
' settings, calls Diagrammtyp and LegendenPosition, and then styles the toolbar, titles, series
' and grid lines. It finishes by setting the filter header's visibility and the grid sort order
' according to the analysis type. Diagrammtyp keeps _ChartAusrichtung between calls, so axis
' titles are swapped only when the orientation actually changes. The remaining methods maintain
' the _GUIDs list and run the BatBase assistant dialog, copying its choices into the control's
' BatBase fields.
Option Explicit On
Option Strict On
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit

Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.PDF.Helper


Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

    'Status für BatBase-Zeitraum

    Public Sub RefreshStyle()
        ' BeginUpdate is paired with the EndUpdate at the end of the method, which runs whether
        ' the chart branch, the grid branch or neither is taken, so the chart repaints once after
        ' all property changes.
        ChartControl.BeginUpdate()

        ' HasChart is tested before HasGrid, so if both are true only the chart branch runs and
        ' the grid status bar is not refreshed here.
        If Me.HasChart Then
            Me.StatusStrip.Visible = False
            Me.SimpleFilterBar.Visible = False

            'Diagrammeinstellungen holen und Grafik konfigurieren
            Me._App.Optionen.ChartSettings.LoadData()

            ' The settings were just reloaded by LoadData, so the gradient flag and every colour
            ' read below reflect the latest stored values.
            If Me._App.Optionen.ChartSettings.IsGradientBackColor Then
                ' The vertical gradient runs from the configured back colour to white, while the
                ' solid variant fills with the back colour alone.
                Me.ChartControl.BackInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, Me._App.Optionen.ChartSettings.ChartBackColor, Drawing.Color.White)
            Else
                Me.ChartControl.BackInterior = New Syncfusion.Drawing.BrushInfo(Me._App.Optionen.ChartSettings.ChartBackColor)
            End If

            ChartControl.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            ChartControl.SmoothingMode = SmoothingMode.AntiAlias

            ' X-axis ticks are 5 pixels high and take the chart back colour, while Y-axis ticks
            ' get a zero size and are not drawn.
            ChartControl.PrimaryXAxis.TickColor = Me._App.Optionen.ChartSettings.ChartBackColor
            ChartControl.PrimaryXAxis.TickSize = New Drawing.Size(0, 5)

            ChartControl.PrimaryYAxis.TickColor = Drawing.Color.Black
            ChartControl.PrimaryYAxis.TickSize = New Drawing.Size(0, 0)

            'Anordnung ändern
            Diagrammtyp()

            'Legende stellen
            LegendenPosition()

            'Toolbar
            ChartControl.ShowToolbar = Me._App.Optionen.ChartSettings.IsVisibleToolBar
            ' Toolbar visibility comes from the settings, but its grip is always hidden.
            ChartControl.ToolBar.ShowGrip = False

            'Titel
            If ChartControl.Titles(0) IsNot Nothing Then
                ' The first title carries the configured diagram title.
                ChartControl.Titles(0).Text = Me._App.Optionen.ChartSettings.Diagrammtitel
            End If

            'Series
            Dim intCounter As Integer
            ' Per-series settings are looked up by position, so series 2 takes BarColor(2),
            ' BorderWidth(2), BorderColor(2) and LegendenText(2).
            For intCounter = 0 To ChartControl.Series.Count - 1
                If ChartControl.Series(intCounter) IsNot Nothing Then
                    ChartControl.Series(intCounter).Style.Interior = New Syncfusion.Drawing.BrushInfo(Me._App.Optionen.ChartSettings.BarColor(intCounter))

                    ' A border width above zero draws a solid border in the configured colour.
                    ' Zero or a negative width makes the border transparent with width 0, so an
                    ' earlier border does not linger.
                    If Me._App.Optionen.ChartSettings.BorderWidth(intCounter) > 0 Then
                        ChartControl.Series(intCounter).Style.Border.Color = Me._App.Optionen.ChartSettings.BorderColor(intCounter)
                        ChartControl.Series(intCounter).Style.Border.Width = CType(Me._App.Optionen.ChartSettings.BorderWidth(intCounter), Single)
                        ChartControl.Series(intCounter).Style.Border.DashStyle = DashStyle.Solid
                    Else
                        ChartControl.Series(intCounter).Style.Border.Color = Drawing.Color.Transparent
                        ChartControl.Series(intCounter).Style.Border.Width = 0
                    End If

                    ' The legend text is set only when a legend is shown, using the same
                    ' LegendenPosition > 0 test that LegendenPosition applies to ShowLegend. The
                    ' text is prefixed with a single space.
                    If Me._App.Optionen.ChartSettings.LegendenPosition > 0 Then CType(ChartControl.Series(intCounter).LegendItem, Syncfusion.Windows.Forms.Chart.ChartLegendItem).Text = String.Concat(" ", Me._App.Optionen.ChartSettings.LegendenText(intCounter))
                End If
            Next

            ' The second title acts as a bottom-left footer holding Diagrammbeschriftung. It is
            ' added only when there is just one title; otherwise Titles(1) is updated in place, so
            ' repeated calls do not stack footers.
            If ChartControl.Titles.Count = 1 Then
                Dim chartFooter As New Syncfusion.Windows.Forms.Chart.ChartTitle

                With chartFooter
                    .Font = New Drawing.Font("Verdana", 7, Drawing.FontStyle.Regular)
                    .Text = Me._App.Optionen.ChartSettings.Diagrammbeschriftung
                    .Position = Syncfusion.Windows.Forms.Chart.ChartDock.Bottom
                    .Alignment = Syncfusion.Windows.Forms.Chart.ChartAlignment.Near
                    .Visible = True
                End With

                ChartControl.Titles.Add(chartFooter)
            Else
                With ChartControl.Titles(1)
                    .Font = New Drawing.Font("Verdana", 7, Drawing.FontStyle.Regular)
                    .Text = Me._App.Optionen.ChartSettings.Diagrammbeschriftung
                    .Position = Syncfusion.Windows.Forms.Chart.ChartDock.Bottom
                    .Alignment = Syncfusion.Windows.Forms.Chart.ChartAlignment.Near
                    .Visible = True
                End With
            End If

            ' Axes(1) follows the horizontal grid-line setting and Axes(0) follows the vertical
            ' one. Minor grids are switched off on both axes.
            Me.ChartControl.Axes(1).DrawGrid = Me._App.Optionen.ChartSettings.IsPrimaryGridLinesHorizontal
            Me.ChartControl.Axes(0).DrawGrid = Me._App.Optionen.ChartSettings.IsPrimaryGridLinesVertical

            Me.ChartControl.Axes(1).DrawMinorGrid = False
            Me.ChartControl.Axes(0).DrawMinorGrid = False

        ElseIf Me.HasGrid Then
            ' The grid view only needs its status text refreshed.
            RefreshStatusBarEx()
        End If

        ' This runs for both views: the filter header is shown only for the two CheckDatabase
        ' analysis types, and only while joined data is not being shown.
        Select Case Me._AnalysisType
            Case clsEnums.eAnalysisType.CheckDatabase_Extern, clsEnums.eAnalysisType.CheckDatabase_Intern
                Me.panFilterHeader.Visible = Not IsShowJoinedData
            Case Else
                Me.panFilterHeader.Visible = False
        End Select

        RefreshTableProperties()

        ChartControl.EndUpdate()
    End Sub

    ''' <summary>
    ''' Reports the grid's record count through the RefreshStatusBar event. For 1234 records with 5
    ''' selected, the text is "Anzahl Einträge: " followed by both counts formatted by
    ''' FormatTausendertrennzeichen, with the selected count in parentheses. With no table, the
    ''' "#Clear#" marker is raised instead. Nothing is raised when the control has no grid.
    ''' </summary>
    Public Sub RefreshStatusBarEx()
        If Me.HasGrid Then
            StatusStrip.Visible = False

            If Not GridGroupingControl.Table Is Nothing Then
                Select Case GridGroupingControl.Table.Records.Count
                    Case 0
                        RaiseEvent RefreshStatusBar("Keine Einträge")
                    Case Else
                        RaiseEvent RefreshStatusBar("Anzahl Einträge: " & clsGlobalFunctions.FormatTausendertrennzeichen(GridGroupingControl.Table.Records.Count) & " (" & clsGlobalFunctions.FormatTausendertrennzeichen(GridGroupingControl.Table.SelectedRecords.Count) & ")")
                End Select
            Else
                RaiseEvent RefreshStatusBar("#Clear#")
            End If
        End If
    End Sub

    ''' <summary>
    ''' For the CheckDatabase types, ID_ErrorType is removed from the visible columns but still used
    ''' as the first sort key.
    ''' </summary>
    Private Sub RefreshTableProperties()
        Select Case Me._AnalysisType
            Case clsEnums.eAnalysisType.CheckDatabase_Extern, clsEnums.eAnalysisType.CheckDatabase_Intern
                'Original sortieren und Spalte verstecken
                GridGroupingControl.TableDescriptor.VisibleColumns.Remove("ID_ErrorType")
                ' The sort list is cleared before the three keys are added, so repeated calls do
                ' not accumulate duplicate sort columns. The resulting order is ID_ErrorType, then
                ' TableName, then KeyValue, all ascending.
                GridGroupingControl.TableDescriptor.SortedColumns.Clear()
                GridGroupingControl.TableDescriptor.SortedColumns.Add("ID_ErrorType", ListSortDirection.Ascending)
                GridGroupingControl.TableDescriptor.SortedColumns.Add("TableName", ListSortDirection.Ascending)
                GridGroupingControl.TableDescriptor.SortedColumns.Add("KeyValue", ListSortDirection.Ascending)
            Case Else
                'nicht bearbeiten
        End Select
    End Sub

    ''' <summary>
    ''' ShowLegend is true only for positions above zero. Any value not matched below leaves the
    ''' previous dock, alignment and placement unchanged.
    ''' </summary>
    Private Sub LegendenPosition()
        ChartControl.ShowLegend = Me._App.Optionen.ChartSettings.LegendenPosition > 0

        Select Case Me._App.Optionen.ChartSettings.LegendenPosition
            Case clsEnums.eLegendenPosition.Legende_Innen_Oben_Links
                ChartControl.LegendPosition = Syncfusion.Windows.Forms.Chart.ChartDock.Left
                ChartControl.LegendAlignment = Syncfusion.Windows.Forms.Chart.ChartAlignment.Near
                ChartControl.LegendsPlacement = Syncfusion.Windows.Forms.Chart.ChartPlacement.Inside

            Case clsEnums.eLegendenPosition.Legende_Innen_Oben_Rechts
                ChartControl.LegendPosition = Syncfusion.Windows.Forms.Chart.ChartDock.Right
                ChartControl.LegendAlignment = Syncfusion.Windows.Forms.Chart.ChartAlignment.Near
                ChartControl.LegendsPlacement = Syncfusion.Windows.Forms.Chart.ChartPlacement.Inside

            Case clsEnums.eLegendenPosition.Legende_Aussen_Unten
                ChartControl.LegendPosition = Syncfusion.Windows.Forms.Chart.ChartDock.Bottom
                ChartControl.LegendAlignment = Syncfusion.Windows.Forms.Chart.ChartAlignment.Center
                ChartControl.LegendsPlacement = Syncfusion.Windows.Forms.Chart.ChartPlacement.Outside

            Case clsEnums.eLegendenPosition.Legende_Aussen_Rechts
                ChartControl.LegendPosition = Syncfusion.Windows.Forms.Chart.ChartDock.Right
                ChartControl.LegendAlignment = Syncfusion.Windows.Forms.Chart.ChartAlignment.Center
                ChartControl.LegendsPlacement = Syncfusion.Windows.Forms.Chart.ChartPlacement.Outside

        End Select
    End Sub

    ''' <summary>
    ''' The Diagrammtyp setting is cast directly to ChartSeriesType, so the eDiagrammTyp values must
    ''' equal Syncfusion's series-type values. Bar types set the orientation to Quer and column
    ''' types set it to Hoch. For example, if the previous orientation was Hoch and Balken is
    ''' chosen, the X and Y titles are swapped and the orientation becomes Quer. Kurve, Linie and
    ''' all other types change only the series type, leaving the orientation and titles as they are.
    ''' </summary>
    Private Sub Diagrammtyp()
        Dim sngAxis As Single
        Dim swapAchsenbeschriftung As Boolean = False
        ' Both titles are captured before anything changes, so the swap uses the original values.
        Dim strTempXAchse As String = Me.ChartControl.PrimaryXAxis.Title
        Dim strTempYAchse As String = Me.ChartControl.PrimaryYAxis.Title
        Dim seriesType As Syncfusion.Windows.Forms.Chart.ChartSeriesType = CType(Me._App.Optionen.ChartSettings.Diagrammtyp, Syncfusion.Windows.Forms.Chart.ChartSeriesType)

        Select Case Me._App.Optionen.ChartSettings.Diagrammtyp
            Case clsEnums.eDiagrammTyp.DiagrammTyp_Balken, clsEnums.eDiagrammTyp.DiagrammTyp_Balken_Gestapelt
                'Die Achsenbeschriftung tauschen, wenn der Charttyp getauscht wird
                If Me._ChartAusrichtung = eAusrichtung.Hoch Then swapAchsenbeschriftung = True

                Me._ChartAusrichtung = eAusrichtung.Quer

            Case clsEnums.eDiagrammTyp.DiagrammTyp_Saeulen, clsEnums.eDiagrammTyp.DiagrammTyp_Saeulen_Gestapelt
                'Die Achsenbeschriftung tauschen, wenn der Charttyp getauscht wird
                If Me._ChartAusrichtung = eAusrichtung.Quer Then swapAchsenbeschriftung = True

                Me._ChartAusrichtung = eAusrichtung.Hoch

            Case clsEnums.eDiagrammTyp.DiagrammTyp_Kurve
            Case clsEnums.eDiagrammTyp.DiagrammTyp_Linie
            ' set aside: no such eDiagrammTyp in this version: Case clsEnums.eDiagrammTyp.Bar_Vertikal_Stacked_100
            ' set aside: no such eDiagrammTyp in this version: Case clsEnums.eDiagrammTyp.Points

            Case Else
                'nicht behandelte Typen
        End Select

        ' The counter is a Single and is converted with CInt for each series lookup. Every
        ' non-null series receives the same type.
        For sngAxis = 0 To ChartControl.Series.Count - 1
            ' Check If Series (default or already added) is not Nothing..
            If ChartControl.Series(CInt(sngAxis)) IsNot Nothing Then
                ChartControl.Series(CInt(sngAxis)).Type = seriesType
            End If
        Next

        If swapAchsenbeschriftung Then
            ChartControl.PrimaryXAxis.Title = strTempYAchse
            ChartControl.PrimaryYAxis.Title = strTempXAchse
        End If
    End Sub

    ''' <summary>
    ''' These three methods pass straight through to _GUIDs, with no checks of their own.
    ''' </summary>
    Public Sub AddGUID(ByVal GUID As String)
        Me._GUIDs.Add(GUID)
    End Sub

    Public Sub RemoveGUID(ByVal GUID As String)
        Me._GUIDs.Remove(GUID)
    End Sub

    Public Sub ClearGUIDs()
        Me._GUIDs.Clear()
    End Sub

    ''' <summary>
    ''' Shows the BatBase assistant modally. On OK, every choice from the dialog is copied into the
    ''' BatBase fields and the chosen analysis type is returned. On any other result, the fields
    ''' stay unchanged and Nothing is returned, which for an enum is its zero value.
    ''' </summary>
    Public Function ShowAssistent_BatBase() As clsEnums.eAnalysisTypeBatBase
        Dim assistent As New Assistents.DevEx.frmAssiAnalysisBatBase(_App)

        With assistent
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Me._DataSourceMode = .DataSourceModus
                Me._BatBase_UseAllDataFromRingnummer = .UseAllDataFromRingnummer
                Me._BatBase_JoinWinter = .JoinWinter
                Me._BatBase_ResultPercent = .ResultPercent
                Me._BatBase_UseAnsprechberinger = .UseAnsprechberinger
                Me._BatBase_Zeitraum_Artensteckbrief = .UseArtensteckbrief
                Me._BatBase_Zeitraum_Beringung = .Zeitraum_Beringung
                Me._BatBase_Zeitraum_Wiederfund = .Zeitraum_Wiederfund
                Me._BatBase_Zeitraum_ModusBeriWF = .Zeitraum_ModusBeriWF
                Me._BatBase_Zeitraum_Winter_Ende = .WinterEnde
                Me._BatBase_Zeitraum_Winter_Start = .WinterStart
                Me._BatBase_Zeitraeume = .Zeitraeume
                Me._BatBase_Bundeslaender = .Bundeslaender
                Me._BatBase_StartJahr = .StartJahr
                Me._BatBase_EndJahr = .EndJahr
                Me._BatBase_ShapeField = .ShapeField
                Me._BatBase_ShapeFile = .ShapeFile

                Return .AnalysisType
            End If
        End With

        Return Nothing
    End Function

End Class
