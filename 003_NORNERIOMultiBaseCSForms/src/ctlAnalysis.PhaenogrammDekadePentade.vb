' Counts observation dates from tblDaten into seasonal bins and draws them as a phenogram area
' chart: ten-day periods give 36 bins and five-day periods give 73. Each chart function first
' collects dates in one of two ways. When _GUIDs has entries, it queries them in comma-separated
' batches; otherwise, in database mode, it reads the whole table. Dates are binned into a local
' array, which then becomes a ChartSeries with one month grouping label per month. The functions
' share _WorkedItems, _WorkState (polled for cancellation), _Progress, _IsAddSerieToChart and the
' stored chart settings. The axis members at the end only act when HasChart is true.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Chart

Partial Public Class ctlAnalysis
   Inherits System.Windows.Forms.UserControl

#Region " Vereinbarungen "

#Region " Konstanten "

#End Region

#Region " Felder "

#End Region

#End Region

#Region " Charting Stuff "

#Region " Chart Functions "

   ''' <summary>
   ''' Returns False when there is nothing to evaluate or the user cancels, and True once the chart
   ''' has been rebuilt. A positive nArt replaces the generic legend text with that species' display
   ''' text.
   ''' </summary>
   Private Function Analysis_Phaenogramm_Dekade(ByVal nArt As Integer) As Boolean
      ' Elements 1 to 36 hold one count per ten-day period, three per month; element 0 is never
      ' written or plotted.
      Dim iChartData(36) As Integer
      Dim sGUIDs As New System.Text.StringBuilder
      Dim sSQL As String = ""
      Dim sArtName As String = ""
      Dim oDS As DataSet
      Dim nTag As Integer = 0
      Dim nMonat As Integer = 0
      Dim nSightings As Integer = 0
      Dim nDekade As Integer = 0
      Dim nTeil As Integer = 0
      Dim nWert As Integer = 0
      Dim iLoop As Integer
      Dim nSerie As Integer = 0

      ' An empty GUID list is only accepted in DataBase mode, where the Else branch below
      ' evaluates every dated row in tblDaten.
      If _GUIDs.Count = 0 And _DataSourceMode <> eDataSourceMode.DataBase Then
         SetError("Es sind keine Daten für die Auswertung vorhanden.")
         Return False
      End If

      ' Reset so the "n = ..." legend and title count only the rows processed by this call.
      _WorkedItems = 0

      For iLoop = 1 To 36
         iChartData(iLoop) = 0
      Next

      ' GUID mode: only the selected records are evaluated, fetched in batches.
      If _GUIDs.Count > 0 Then

         ' Fortschrittsbalkenaktualisierung übernehmen
         If _ShowProgress Then
            ' An existing progress form is reused and reconfigured instead of opening a second
            ' one.
            If _Progress Is Nothing Then
               _Progress = New frmProgress(False)
            End If
            With _Progress
               ' Steuerung für das Cancel
               .AllowCancel = True
               'Anzeigetext in Titelzeile
               .Title = _App.Version.AppTitle

               'nach je 10 Schritten Freiraum für Anwendungssteuerung
               .MinDoEventsSteps = 10

               'Minimalwert --> Cursorbewegung
               .MinValue = 1

               'Maximalwert --> Cursorbewegung
               .MaxValue = _GUIDs.Count

               'Starposition des Cursor (MinValue!)
               .Value = 1

               'prozentuale Cursorbewegungen pro Gesamtbereich
               .Increment = 1

               'Informationstext der im Fortschrittsbalken angezeigt werden soll
               .InfoText = "Daten werden verarbeitet... Bitte warten..."

               ' den Thread darstellen
               .Show(_App.System.MainWindow)
               .Refresh()
            End With
         End If

         ' GUIDs are appended to one IN list until it grows past cDBQueryLength, then that batch
         ' is queried; the last GUID always flushes the remainder.
         For iLoop = 0 To _GUIDs.Count - 1
            ' Cancellation is polled once per GUID; it closes the progress form, resets the work
            ' state to NoWork and leaves the chart untouched.
            If _WorkState = eWorkState.CancelQuestioned Then
               If Not (_Progress Is Nothing) Then
                  _Progress.CloseProgress()
                  _Progress = Nothing
               End If
               _WorkState = eWorkState.NoWork
               Return False
            End If
            ' Only the first GUID of a batch goes in without a leading comma.
            If sGUIDs.ToString = "" Then
               sGUIDs.Append(FormatGUID(_GUIDs.Item(iLoop), _App.Database.OLEDBConnection, ",", True))
            Else
               sGUIDs.Append("," & FormatGUID(_GUIDs.Item(iLoop), _App.Database.OLEDBConnection, ",", True))
            End If
            If sGUIDs.ToString.Length > cDBQueryLength Or iLoop = _GUIDs.Count - 1 Then
               sSQL = _
                "SELECT Datum " & _
                "FROM tblDaten " & _
                "WHERE NOT Datum IS NULL AND " & _
                "GUID_Daten IN (" & sGUIDs.ToString & ")"
               ' Cleared right after building the SQL so the next GUID starts a new batch.
               sGUIDs.Clear()
               oDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
               ' Continue For also skips the PerformStep at the end of this iteration, so a batch
               ' without data does not advance the progress bar.
               If oDS Is Nothing Then Continue For
               If oDS.Tables(0).Rows.Count = 0 Then Continue For
               For Each Row As DataRow In oDS.Tables(0).Rows
                  _WorkedItems += 1
                  ' Day and month are read from the same date; the query already excludes NULL
                  ' dates.
                  nTag = CDate(NZ(Row("Datum"), 0)).Day
                  nMonat = CDate(NZ(Row("Datum"), 0)).Month
                  nSightings = 1
                  ' Day 1-10 gives period 1, 11-20 period 2, and 21 to month end period 3.
                  If nTag > 0 And nTag <= 10 Then
                     nDekade = 1
                  ElseIf nTag > 10 And nTag <= 20 Then
                     nDekade = 2
                  Else
                     nDekade = 3
                  End If
                  ' Example: 15 May gives month 5, period 2, so bin (4*3)+2 = 14; 31 December
                  ' gives 33+3 = 36, the last bin.
                  nTeil = ((nMonat - 1) * 3) + nDekade
                  iChartData(nTeil) += nSightings
               Next
            End If
            ' Steps once per GUID, matching MaxValue = _GUIDs.Count, whether or not the GUID
            ' produced rows.
            If Not (_Progress Is Nothing) Then _Progress.PerformStep()
         Next

      Else

         ' Bei LayerTable immer alle Daten holen
         sSQL = _
          "SELECT Datum " & _
          "FROM tblDaten " & _
          "WHERE NOT Datum IS NULL "
         ' No GUIDs in DataBase mode: all dated rows are loaded at once, so the progress range is
         ' the row count and it steps per row.
         oDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
         If Not (oDS Is Nothing) Then
            If oDS.Tables(0).Rows.Count > 0 Then

               If _ShowProgress Then
                  If _Progress Is Nothing Then
                     _Progress = New frmProgress(False)
                  End If
                  With _Progress
                     ' Steuerung für das Cancel
                     .AllowCancel = True
                     'Anzeigetext in Titelzeile
                     .Title = _App.Version.AppTitle

                     'nach je 10 Schritten Freiraum für Anwendungssteuerung
                     .MinDoEventsSteps = 10

                     'Minimalwert --> Cursorbewegung
                     .MinValue = 1

                     'Maximalwert --> Cursorbewegung
                     .MaxValue = oDS.Tables(0).Rows.Count

                     'Starposition des Cursor (MinValue!)
                     .Value = 1

                     'prozentuale Cursorbewegungen pro Gesamtbereich
                     .Increment = 1

                     'Informationstext der im Fortschrittsbalken angezeigt werden soll
                     .InfoText = "Daten werden verarbeitet... Bitte warten..."

                     ' den Thread darstellen
                     .Show(_App.System.MainWindow)
                     .Refresh()
                  End With
               End If

               ' Here cancellation is polled per row rather than per batch.
               For Each Row As DataRow In oDS.Tables(0).Rows
                  If _WorkState = eWorkState.CancelQuestioned Then
                     If Not (_Progress Is Nothing) Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                     End If
                     _WorkState = eWorkState.NoWork
                     Return False
                  End If
                  _WorkedItems += 1
                  nTag = CDate(NZ(Row("Datum"), 0)).Day
                  nMonat = CDate(NZ(Row("Datum"), 0)).Month
                  nSightings = 1
                  If nTag > 0 And nTag <= 10 Then
                     nDekade = 1
                  ElseIf nTag > 10 And nTag <= 20 Then
                     nDekade = 2
                  Else
                     nDekade = 3
                  End If
                  nTeil = ((nMonat - 1) * 3) + nDekade
                  iChartData(nTeil) += nSightings
                  If Not (_Progress Is Nothing) Then _Progress.PerformStep()
               Next

            End If
         End If

      End If

      ' The progress form is closed before the chart is rebuilt.
      If Not (_Progress Is Nothing) Then
         _Progress.CloseProgress()
         _Progress = Nothing
      End If

      ChartControl.BeginUpdate()

      ' When appending, the new series will land at index nSerie, after the existing ones;
      ' replacing clears the series and resets it to 0.
      nSerie = ChartControl.Series.Count

      ' Settings are reloaded before the legend and title are changed, so Store below writes the
      ' current settings plus these changes.
      _App.Optionen.ChartSettings.LoadData()
      If Not _IsAddSerieToChart Then
         ChartControl.Series.Clear()
         nSerie = 0

         Select Case _App.Optionen.ChartSettings.Diagrammtyp
            ' set aside: no 3D/area eDiagrammTyp in this version
' set aside: no 3D/area eDiagrammTyp in this version
''            Case eDiagrammTyp._3D_Area, eDiagrammTyp._3D_Bar
''               _App.Optionen.ChartSettings.Diagrammtyp = eDiagrammTyp.Area
         End Select
      End If
      ' The legend entry is keyed by the series index, so appended series keep their own legend
      ' texts.
      _App.Optionen.ChartSettings.LegendenText(nSerie) = "Phänogramm (n = " & WorkedItems & ")"

      If nArt > 0 Then
         sArtName = _App.NetObjects.ArtData.ArtData(nArt).DisplayText
         ' An empty display text keeps the generic "Phänogramm" legend.
         If sArtName <> "" Then
            _App.Optionen.ChartSettings.LegendenText(nSerie) = sArtName & " (n = " & WorkedItems & ")"
         End If
      End If

      _App.Optionen.ChartSettings.Diagrammtitel = "Phänogramm (Dekade)"
      _App.Optionen.ChartSettings.Store()

      Dim oSerie As ChartSeries

      ' Diagramm Serie erzeugen und Daten übertragen
      oSerie = New ChartSeries("Phänogramm")
      ' X values 1 to 36 map straight to the period bins; Y is the observation count.
      For iLoop = 1 To 36
         oSerie.Points.Add(CDbl(iLoop), CDbl(iChartData(iLoop)))
      Next
      With oSerie
         .Name = "Phänogramm"
         .Type = ChartSeriesType.Area
         .Text = .Name
      End With

      ' Records the chart orientation for the rest of the control.
      _ChartAusrichtung = eAusrichtung.Hoch

      Dim sTitle As String = ""
      Dim nGroupingLabel As ChartAxisGroupingLabel = Nothing
      Dim WertVon As DoubleRange

      ' Old month labels are removed first so repeated runs do not stack them.
      ChartControl.Axes(0).GroupingLabels.Clear()
      ' Each month label spans three consecutive point positions starting at 0 (Jan 0-2 to Dez
      ' 33-35), which matches the Indexed layout set below, where the point with X = 1 is drawn at
      ' position 0.
      For iLoop = 1 To 12
         Select Case iLoop
            Case 1
               sTitle = " Jan "
               WertVon = New DoubleRange(0, 2)

            Case 2
               sTitle = " Feb "
               WertVon = New DoubleRange(3, 5)

            Case 3
               sTitle = " Mrz "
               WertVon = New DoubleRange(6, 8)

            Case 4
               sTitle = " Apr "
               WertVon = New DoubleRange(9, 11)

            Case 5
               sTitle = " Mai "
               WertVon = New DoubleRange(12, 14)

            Case 6
               sTitle = " Jun "
               WertVon = New DoubleRange(15, 17)

            Case 7
               sTitle = " Jul "
               WertVon = New DoubleRange(18, 20)

            Case 8
               sTitle = " Aug "
               WertVon = New DoubleRange(21, 23)

            Case 9
               sTitle = " Sep "
               WertVon = New DoubleRange(24, 26)

            Case 10
               sTitle = " Okt "
               WertVon = New DoubleRange(27, 29)

            Case 11
               sTitle = " Nov "
               WertVon = New DoubleRange(30, 32)

            Case 12
               sTitle = " Dez "
               WertVon = New DoubleRange(33, 35)

         End Select
         ' The grouping label is drawn without a border so only the month text shows under the
         ' axis.
         nGroupingLabel = New ChartAxisGroupingLabel(WertVon, sTitle)
         nGroupingLabel.BorderPen = Pens.Transparent
         ChartControl.Axes(0).GroupingLabels.Add(nGroupingLabel)
      Next iLoop

      ' Chart aufbauen
      With ChartControl
         ' The series is added here, after the legend text and grouping labels are prepared, so
         ' Series.Item(nSerie) below refers to it.
         .Series.Add(oSerie)
         .Titles(0).Font = New Font("Verdana", 12, FontStyle.Bold)
         .Font = New Font("Verdana", 7, FontStyle.Regular)
         LegendenPosition()
         ' The background is either a diagonal gradient from the configured color to white or that
         ' color alone.
         If _App.Optionen.ChartSettings.IsGradientBackColor Then
            .BackInterior = New BrushInfo(GradientStyle.ForwardDiagonal, _
             _App.Optionen.ChartSettings.ChartBackColor, Color.White)
         Else
            .BackInterior = New BrushInfo(_App.Optionen.ChartSettings.ChartBackColor)
         End If
         .ChartArea.BackInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
         .ChartInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
         .BorderAppearance.SkinStyle = Chart.ChartBorderSkinStyle.None
         .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
         .ChartArea.PrimaryXAxis.HidePartialLabels = True
         .ElementsSpacing = 5
         ' Points are drawn by index, evenly spaced, rather than by their X value.
         .Indexed = True
         .ShowToolTips = True

         ' Indexes the series just added: nSerie equals the number of series present before Add.
         .Series.Item(nSerie).Style.Border.Color = Color.Transparent

         .PrimaryXAxis.HidePartialLabels = True
         .PrimaryYAxis.HidePartialLabels = True
         .PrimaryXAxis.DrawGrid = False
         ' Unlike the Pentade chart, label rotation stays off here.
         .PrimaryXAxis.LabelRotate = False
         .PrimaryXAxis.LabelRotateAngle = 270
         .PrimaryXAxis.Title = "Dekade"
         .PrimaryYAxis.Title = "Beobachtungen"
      End With

      If Not (_Progress Is Nothing) Then
         _Progress.CloseProgress()
         _Progress = Nothing
      End If

      ' Ends the update that began before the series were changed, so the chart redraws once.
      ChartControl.EndUpdate()

      Return True
   End Function

   ''' <summary>
   ''' Same flow as the ten-day version, but it bins by day of year into 73 five-day periods and
   ''' sets the chart title text itself.
   ''' </summary>
   Private Function Analysis_Phaenogramm_Pentade(ByVal nArt As Integer) As Boolean
      ' Elements 1 to 73 hold one count per five-day period (73 * 5 = 365 days); element 0 is
      ' unused.
      Dim iChartData(73) As Integer
      Dim sGUIDs As New System.Text.StringBuilder
      Dim sSQL As String = ""
      Dim sArtName As String = ""
      Dim oDS As DataSet
      Dim dTSD As Integer
      Dim nTag As Integer
      Dim nSightings As Integer
      Dim nOrd As Integer = 0
      Dim iLoop As Integer
      Dim oDate As Date
      Dim nSerie As Integer = 0

      ' Same guard as the ten-day chart: empty GUID lists are only allowed in DataBase mode.
      If _GUIDs.Count = 0 And _DataSourceMode <> eDataSourceMode.DataBase Then
         SetError("Es sind keine Daten für die Auswertung vorhanden.")
         Return False
      End If

      _WorkedItems = 0

      For iLoop = 1 To 73
         iChartData(iLoop) = 0
      Next

      If _GUIDs.Count > 0 Then

         ' Fortschrittsbalkenaktualisierung übernehmen
         If _ShowProgress Then
            If _Progress Is Nothing Then
               _Progress = New frmProgress(False)
            End If
            ' Here the progress range starts at 0 rather than 1 as in the ten-day chart.
            With _Progress
               ' Steuerung für das Cancel
               .AllowCancel = True
               'Anzeigetext in Titelzeile
               .Title = _App.Version.AppTitle

               'nach je 10 Schritten Freiraum für Anwendungssteuerung
               .MinDoEventsSteps = 10

               'Minimalwert --> Cursorbewegung
               .MinValue = 0

               'Maximalwert --> Cursorbewegung
               .MaxValue = _GUIDs.Count

               'Starposition des Cursor (MinValue!)
               .Value = 0

               'prozentuale Cursorbewegungen pro Gesamtbereich
               .Increment = 1

               'Informationstext der im Fortschrittsbalken angezeigt werden soll
               .InfoText = "Daten werden verarbeitet... Bitte warten..."

               ' den Thread darstellen
               .Show(_App.System.MainWindow)
               .Refresh()
            End With
         End If

         ' GUIDs are batched into IN lists exactly as in the ten-day chart, flushed at
         ' cDBQueryLength or at the last GUID.
         For iLoop = 0 To _GUIDs.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
               If Not (_Progress Is Nothing) Then
                  _Progress.CloseProgress()
                  _Progress = Nothing
               End If
               _WorkState = eWorkState.NoWork
               Return False
            End If
            If sGUIDs.ToString = "" Then
               sGUIDs.Append(FormatGUID(_GUIDs.Item(iLoop), _App.Database.OLEDBConnection, ",", True))
            Else
               sGUIDs.Append("," & FormatGUID(_GUIDs.Item(iLoop), _App.Database.OLEDBConnection, ",", True))
            End If
            ' Each batch is queried once; its rows add to the same 73 bins.
            If sGUIDs.ToString.Length > cDBQueryLength Or iLoop = _GUIDs.Count - 1 Then
               sSQL = _
                "SELECT Datum " & _
                "FROM tblDaten " & _
                "WHERE NOT Datum IS NULL AND " & _
                "GUID_Daten IN (" & sGUIDs.ToString & ")"
               sGUIDs.Clear()
               oDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
               ' As above, an empty or failed batch skips the progress step for this GUID.
               If oDS Is Nothing Then Continue For
               If oDS.Tables(0).Rows.Count = 0 Then Continue For
               For Each Row As DataRow In oDS.Tables(0).Rows
                  _WorkedItems += 1
                  oDate = CDate(NZ(Row("Datum"), 0))
                  ' Day of year, 1 to 365 or 366; the week arguments do not affect a DayOfYear
                  ' result.
                  nTag = CInt(DatePart(DateInterval.DayOfYear, oDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                  nSightings = 1

                  ' In leap years, 29 February and every later day are shifted down by one. That
                  ' puts 1 March on day 60 in every year, 29 February shares day 59 with the 28th,
                  ' and 31 December stays at 365.
                  If System.DateTime.IsLeapYear(oDate.Year) Then
                     If oDate.Month > 2 Or (oDate.Month = 2 And oDate.Day = 29) Then
                        nTag -= 1
                     End If
                  End If

                  ' Example: day 60 gives Ceiling(60/5) = 12; days 1-5 give 1 and day 365 gives
                  ' 73, so the index stays within 1 to 73.
                  dTSD = CInt(Math.Ceiling(nTag / 5))
                  nOrd = dTSD
                  iChartData(nOrd) += nSightings
               Next
            End If
            ' As in the ten-day chart, this steps once per GUID.
            If Not (_Progress Is Nothing) Then _Progress.PerformStep()
         Next

      Else

         ' Whole-table mode: every dated row is binned, with one progress step per row.
         sSQL = _
          "SELECT Datum " & _
          "FROM tblDaten " & _
          "WHERE NOT Datum IS NULL"
         oDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
         If Not (oDS Is Nothing) Then
            If oDS.Tables(0).Rows.Count > 0 Then

               If _ShowProgress Then
                  If _Progress Is Nothing Then
                     _Progress = New frmProgress(False)
                  End If
                  With _Progress
                     ' Steuerung für das Cancel
                     .AllowCancel = True
                     'Anzeigetext in Titelzeile
                     .Title = _App.Version.AppTitle

                     'nach je 10 Schritten Freiraum für Anwendungssteuerung
                     .MinDoEventsSteps = 10

                     'Minimalwert --> Cursorbewegung
                     .MinValue = 0

                     'Maximalwert --> Cursorbewegung
                     .MaxValue = oDS.Tables(0).Rows.Count

                     'Starposition des Cursor (MinValue!)
                     .Value = 0

                     'prozentuale Cursorbewegungen pro Gesamtbereich
                     .Increment = 1

                     'Informationstext der im Fortschrittsbalken angezeigt werden soll
                     .InfoText = "Daten werden verarbeitet... Bitte warten..."

                     ' den Thread darstellen
                     .Show(_App.System.MainWindow)
                     .Refresh()
                  End With
               End If

               ' Cancellation is checked before each row and leaves the chart unchanged.
               For Each Row As DataRow In oDS.Tables(0).Rows
                  If _WorkState = eWorkState.CancelQuestioned Then
                     If Not (_Progress Is Nothing) Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                     End If
                     _WorkState = eWorkState.NoWork
                     Return False
                  End If
                  _WorkedItems += 1
                  ' Uses the same day-of-year and leap-year adjustment as the batched branch, so
                  ' both data paths produce identical bins.
                  oDate = CDate(NZ(Row("Datum"), 0))
                  nTag = CInt(DatePart(DateInterval.DayOfYear, oDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                  nSightings = 1

                  If System.DateTime.IsLeapYear(oDate.Year) Then
                     If oDate.Month > 2 Or (oDate.Month = 2 And oDate.Day = 29) Then
                        nTag -= 1
                     End If
                  End If

                  dTSD = CInt(Math.Ceiling(nTag / 5))
                  nOrd = dTSD
                  iChartData(nOrd) += nSightings
                  If Not (_Progress Is Nothing) Then _Progress.PerformStep()
               Next

            End If
         End If

      End If

      ' Progress is closed before charting, as in the ten-day chart.
      If Not (_Progress Is Nothing) Then
         _Progress.CloseProgress()
         _Progress = Nothing
      End If

      ChartControl.BeginUpdate()

      ' Index of the series about to be added; it is reset to 0 when not appending.
      nSerie = ChartControl.Series.Count

      _App.Optionen.ChartSettings.LoadData()
      If Not _IsAddSerieToChart Then
         ChartControl.Series.Clear()
         nSerie = 0

         Select Case _App.Optionen.ChartSettings.Diagrammtyp
            ' set aside: no 3D/area eDiagrammTyp in this version
'            Case eDiagrammTyp._3D_Area, eDiagrammTyp._3D_Bar
'               _App.Optionen.ChartSettings.Diagrammtyp = eDiagrammTyp.Area
         End Select
      End If
      ' The legend shows the generic text or the species name, with n being the number of rows
      ' counted.
      _App.Optionen.ChartSettings.LegendenText(nSerie) = "Phänogramm (n = " & WorkedItems & ")"

      If nArt > 0 Then
         sArtName = _App.NetObjects.ArtData.ArtData(nArt).DisplayText
         If sArtName <> "" Then
            _App.Optionen.ChartSettings.LegendenText(nSerie) = sArtName & " (n = " & WorkedItems & ")"
         End If
      End If

      ' The stored title differs from the title text set directly on the chart below.
      _App.Optionen.ChartSettings.Diagrammtitel = "Phänogramm (Pentade)"
      _App.Optionen.ChartSettings.Store()

      Dim oSerie As ChartSeries

      ' Diagramm Serie erzeugen und Daten übertragen
      oSerie = New ChartSeries("Phänogramm")
      ' X values 1 to 73 correspond one-to-one to the five-day bins.
      For iLoop = 1 To 73
         oSerie.Points.Add(CDbl(iLoop), CDbl(iChartData(iLoop)))
      Next
      With oSerie
         .Name = "Phänogramm"
         .Type = ChartSeriesType.Area
         .Text = .Name
      End With

      _ChartAusrichtung = eAusrichtung.Hoch

      Dim sTitle As String = ""
      Dim nGroupingLabel As ChartAxisGroupingLabel = Nothing
      Dim WertVon As DoubleRange

      ' Month boundaries fall inside five-day periods, so these ranges use hand-set fractional
      ' positions on the 0 to 72 point scale. Dez runs to 74, beyond the last point.
      ChartControl.Axes(0).GroupingLabels.Clear()
      For iLoop = 1 To 12
         Select Case iLoop
            Case 1
               sTitle = " Jan "
               WertVon = New DoubleRange(0, 5)

            Case 2
               sTitle = " Feb "
               WertVon = New DoubleRange(6, 11)

            Case 3
               sTitle = " Mrz "
               WertVon = New DoubleRange(12, 17)

            Case 4
               sTitle = " Apr "
               WertVon = New DoubleRange(18, 23)

            Case 5
               sTitle = " Mai "
               WertVon = New DoubleRange(24, 29.2)

            Case 6
               sTitle = " Jun "
               WertVon = New DoubleRange(30.2, 35.2)

            Case 7
               sTitle = " Jul "
               WertVon = New DoubleRange(36.2, 41.4)

            Case 8
               sTitle = " Aug "
               WertVon = New DoubleRange(42.4, 47.6)

            Case 9
               sTitle = " Sep "
               WertVon = New DoubleRange(48.6, 53.6)

            Case 10
               sTitle = " Okt "
               WertVon = New DoubleRange(54.6, 59.8)

            Case 11
               sTitle = " Nov "
               WertVon = New DoubleRange(60.8, 65.8)

            Case 12
               sTitle = " Dez "
               WertVon = New DoubleRange(66.8, 74)

         End Select
         ' Each month label is borderless, as in the ten-day chart.
         nGroupingLabel = New ChartAxisGroupingLabel(WertVon, sTitle)
         nGroupingLabel.BorderPen = Pens.Transparent
         ChartControl.Axes(0).GroupingLabels.Add(nGroupingLabel)
      Next iLoop

      ' Chart aufbauen
      With ChartControl
         .Series.Add(oSerie)
         ' Overwrites the visible title with the generic "Phänogramm" text and the row count,
         ' without the species name.
         .Titles(0).Text = "Phänogramm (n = " & WorkedItems & ")"
         .Titles(0).Font = New Font("Verdana", 12, FontStyle.Bold)
         .Font = New Font("Verdana", 7, FontStyle.Regular)
         LegendenPosition()
         If _App.Optionen.ChartSettings.IsGradientBackColor Then
            .BackInterior = New BrushInfo(GradientStyle.ForwardDiagonal, _
             _App.Optionen.ChartSettings.ChartBackColor, Color.White)
         Else
            .BackInterior = New BrushInfo(_App.Optionen.ChartSettings.ChartBackColor)
         End If
         .ChartArea.BackInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
         .ChartInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
         .BorderAppearance.SkinStyle = Chart.ChartBorderSkinStyle.None
         .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
         .ChartArea.PrimaryXAxis.HidePartialLabels = True
         .ElementsSpacing = 5
         .Indexed = True
         .ShowToolTips = True

         ' The new series sits at index nSerie: either after the kept series or at 0 after Clear.
         .Series.Item(nSerie).Style.Border.Color = Color.Transparent

         .PrimaryXAxis.HidePartialLabels = True
         .PrimaryYAxis.HidePartialLabels = True
         .PrimaryXAxis.DrawGrid = False
         ' With 73 narrow positions, axis labels are rotated 270 degrees.
         .PrimaryXAxis.LabelRotate = True
         .PrimaryXAxis.LabelRotateAngle = 270
         .PrimaryXAxis.Title = "Pentade"
         .PrimaryYAxis.Title = "Beobachtungen"
      End With

      If Not (_Progress Is Nothing) Then
         _Progress.CloseProgress()
         _Progress = Nothing
      End If

      ' Pairs with BeginUpdate above so the chart redraws once.
      ChartControl.EndUpdate()

      Return True
   End Function

#End Region

#Region " Properties "

#Region " Axis "

   ' Achsenschriftgrösse 1 vergrössern
   Public Sub AxisFontSize_Increase()
      ' The new size is one point above the current X-axis font size and is applied through
      ' SetAxisFontSize.
      If Not HasChart Then Exit Sub
      SetAxisFontSize(ChartControl.PrimaryXAxis.Font.Size + 1.0F)
   End Sub

   ' Achsentitel (X)
   Public Property Axix_PrimaryXAxis_Title() As String
      Get
         ' Without a chart the getter returns an empty string, and the setter below silently
         ' ignores the value.
         If HasChart Then
            Return ChartControl.PrimaryXAxis.Title
         Else
            Return ""
         End If
      End Get
      Set(ByVal Value As String)
         If HasChart Then
            ChartControl.PrimaryXAxis.Title = Value
         End If
      End Set
   End Property

   ' Achsentitel (Y)
   Public Property Axix_PrimaryYAxis_Title() As String
      Get
         ' Same pattern as the X-axis title: an empty string without a chart, and assignments are
         ' ignored.
         If HasChart Then
            Return ChartControl.PrimaryYAxis.Title
         Else
            Return ""
         End If
      End Get
      Set(ByVal Value As String)
         If HasChart Then
            ChartControl.PrimaryYAxis.Title = Value
         End If
      End Set
   End Property
   ' Achsenschriftgrösse 1 verkleinern
   Public Sub AxisFontSize_Decrease()
      If Not HasChart Then Exit Sub
      ' Decreases only while the X-axis size is above 1 point; for example 2 becomes 1, and
      ' further calls then do nothing.
      If ChartControl.PrimaryXAxis.Font.Size > 1.0F Then
         SetAxisFontSize(ChartControl.PrimaryXAxis.Font.Size - 1.0F)
      End If
   End Sub

#End Region

#End Region


#End Region

End Class
