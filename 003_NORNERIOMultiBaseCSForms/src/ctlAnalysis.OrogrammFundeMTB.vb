' Builds two column charts in the analysis control: observation counts per height band and find
' counts per MTB value. Both analysis functions follow one path. They collect grouped counts,
' either in batches of formatted GUIDs from _GUIDs or in one query over all of tblDaten, and add
' them into a local collection while a cancellable progress window steps. They then rewrite the
' shared chart settings and rebuild the series and styling between BeginUpdate and EndUpdate. They
' share class state: _WorkState is polled for cancellation and flagged on query failures,
' _WorkedItems is reset and summed as the legend's n, and _IsAddSerieToChart decides whether
' earlier series stay.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Chart
Imports NORNERIO.Standard.Controls.Buttons
Imports System.Text

Partial Public Class ctlAnalysis
  Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region ' Declarations

#Region "Properties"

#End Region ' Properties 

#Region "Private routines"
  ''' <summary>
  ''' Builds one font from the X axis's current family and style with the new size and assigns that
  ''' single instance everywhere, so every axis ends up with the X axis's family and style, not only
  ''' its size.
  ''' </summary>
  Public Sub SetAxisFontSize(NewFontSize As Single)
    ' Bei Verwendung von Gruppierungen wird die Schriftart der Gruppierungen bei Font erlassen nicht gesetzt
    Dim neueSchriftart As New System.Drawing.Font(ChartControl.PrimaryXAxis.Font.FontFamily, NewFontSize, ChartControl.PrimaryXAxis.Font.Style)

    ChartControl.PrimaryXAxis.Font = neueSchriftart
    ChartControl.PrimaryYAxis.Font = neueSchriftart
    ChartControl.PrimaryXAxis.TitleFont = neueSchriftart
    ChartControl.PrimaryYAxis.TitleFont = neueSchriftart

    ' Walks every axis in the Axes collection, the primary ones included, so secondary axes and
    ' all their grouping labels get the same font.
    For Each _Axies As Syncfusion.Windows.Forms.Chart.ChartAxis In ChartControl.Axes
      _Axies.Font = neueSchriftart
      For Each _AxisLabel As Syncfusion.Windows.Forms.Chart.ChartAxisGroupingLabel In _Axies.GroupingLabels
        _AxisLabel.Font = neueSchriftart
      Next
    Next
  End Sub

  ''' <summary>
  ''' Returns False after SetError when there are no GUIDs outside DataBase mode, or when the user
  ''' cancels. Otherwise it returns True, even if some batch queries failed and left _WorkState at
  ''' ErrorOccured. An nArt above 0 replaces the legend label with that Art's display text, unless
  ''' that text is empty.
  ''' </summary>
  Private Function Analysis_Orogramm(nArt As Integer) As Boolean
    ' GUID-Liste erzeugen
    Dim GUIDSelect As New System.Text.StringBuilder
    Dim Query As String = ""
    Dim ArtSearchText As String = ""
    Dim rsTotal As DataSet
    Dim intDS As Integer = 0
    Dim tmpValueH As Integer = 0
    Dim tmpValueA As Integer = 0
    Dim iStufe As Integer = 0
    Dim tmpSerie As Chart.ChartSeries
    Dim tmpNoValue As Integer = 0
    Dim tmpLower As Integer = 0
    Dim tmpHeigher As Integer = 0
    Dim tmpStufen As New Dictionary(Of Integer, Integer)

    ' An empty _GUIDs list is an error only outside DataBase mode; in DataBase mode it selects the
    ' all-records query in the Else branch further down.
    If _GUIDs.Count = 0 And Not _DataSourceMode = clsEnums.eDataSourceMode.DataBase Then
      SetError("Es sind keine Daten für die Auswertung vorhanden.")
      Return False
    Else
      _WorkedItems = 0

      ' The swap writes back to the fields, so the corrected order persists for later runs and for
      ' the axis labels below.
      If _MinHeight > _MaxHeight Then
        ' Tauschen
        tmpValueA = _MinHeight
        _MinHeight = _MaxHeight
        _MaxHeight = tmpValueA
      End If

      ' Band keys are upper bounds stepping from _MinHeight until one reaches _MaxHeight, and
      ' _MaxHeight is raised to that last key. Example: min 0, max 1000, step 300 gives keys 300,
      ' 600, 900, 1200, and _MaxHeight becomes 1200.
      If _MaxHeight > _MinHeight Then
        tmpValueA = _MinHeight
        Do
          tmpValueA += _StepHeight
          tmpStufen.Add(tmpValueA, 0)
        Loop Until tmpValueA >= _MaxHeight
        _MaxHeight = tmpValueA
      Else
        ' Min equal to max yields one band keyed at that height; only heights exactly equal to it
        ' are counted there.
        tmpStufen.Add(_MaxHeight, 0)
      End If
      If _GUIDs.Count > 0 Then
        If _ShowProgress Then
          ' An existing progress form is reused; MaxValue is the GUID count because the bar steps
          ' once per GUID.
          If _Progress Is Nothing Then _Progress = New frmProgress(False)
          With _Progress
            .AllowCancel = True
            .Title = _App.Version.AppTitle
            .MinDoEventsSteps = 10
            .MinValue = 0
            .MaxValue = _GUIDs.Count
            .Value = 1
            .Increment = 1
            .InfoText = "Daten werden verarbeitet... Bitte warten..."
            .Show(_App.System.MainWindow)
            .Refresh()
          End With
        End If
        ' GUIDs are joined into a comma list and flushed into a query once the text exceeds
        ' cDBQueryLength or the last GUID is reached, so each GUID lands in exactly one batch.
        ' Cancellation is checked before each GUID.
        For IX = 0 To _GUIDs.Count - 1
          If _WorkState = eWorkState.CancelQuestioned Then
            _Progress?.CloseProgress()
            _Progress = Nothing
            _WorkState = eWorkState.NoWork
            Return False
          End If
          If GUIDSelect.ToString = "" Then
            GUIDSelect.Append(clsGlobalFunctions.FormatGUID(_GUIDs(IX), _App.Database.OLEDBConnection, ",", True))
          Else
            GUIDSelect.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs(IX), _App.Database.OLEDBConnection, ",", True))
          End If
          If GUIDSelect.ToString.Length > cDBQueryLength Or IX = _GUIDs.Count - 1 Then
            ' Grouping by Hoehe returns one row per distinct height with its record count;
            ' MIN(Hoehe) just yields that group's height.
            Query = "SELECT MIN(Hoehe) AS Hoehe, COUNT(ID_Daten) AS Anzahl FROM tblDaten WHERE GUID_Daten IN (" & GUIDSelect.ToString & ") GROUP BY Hoehe"
            GUIDSelect.Clear()
            rsTotal = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Query, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            ' A failed or empty batch only flags ErrorOccured and moves on, so the remaining
            ' batches are still counted.
            If rsTotal Is Nothing Then _WorkState = eWorkState.ErrorOccured : Continue For
            If rsTotal.Tables(0).Rows.Count = 0 Then
              ' Daten wurden nicht gefunden
              _WorkState = eWorkState.ErrorOccured
              Continue For
            End If
            For Each vrec As DataRow In rsTotal.Tables(0).Rows
              tmpValueH = clsGlobalFunctions.NZ(vrec.Item("Hoehe"), -9999)
              tmpValueA = clsGlobalFunctions.NZ(vrec.Item("Anzahl"), 0)
              _WorkedItems += tmpValueA
              ' Only NULL (read as -9999) counts as "keine Angabe", as in the all-records path
              ' below.
              If tmpValueH = -9999 Then
                tmpNoValue += tmpValueA
              Else
                ' Heights below min go to "lower", above the adjusted max go to "higher", others
                ' to the first band key not below the height. With keys 300…1200, 450 lands in
                ' 600, 300 in 300, and a height equal to min in 300. The key loop relies on keys
                ' enumerating in the ascending order they were added.
                If tmpValueH < _MinHeight Then
                  tmpLower += tmpValueA
                Else
                  If tmpValueH > _MaxHeight Then
                    tmpHeigher += tmpValueA
                  Else
                    For Each akey In tmpStufen.Keys
                      If tmpValueH <= akey Then
                        tmpStufen(akey) += tmpValueA
                        Exit For
                      End If
                    Next
                  End If
                End If
              End If
            Next
          End If
          _Progress?.PerformStep()
        Next
      Else
        ' All-records path: one grouped query over the whole table, so the progress bar counts
        ' result rows instead of GUIDs.
        Query = "SELECT MIN(Hoehe) AS Hoehe, COUNT(ID_Daten) AS Anzahl FROM tblDaten GROUP BY Hoehe"
        rsTotal = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Query, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
        If rsTotal IsNot Nothing Then
          If rsTotal.Tables(0).Rows.Count > 0 Then
            ' Daten
            If _ShowProgress Then
              If _Progress Is Nothing Then _Progress = New frmProgress(False)
              With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinDoEventsSteps = 10
                .MinValue = 0
                .MaxValue = rsTotal.Tables(0).Rows.Count
                .Value = 1
                .Increment = 1
                .InfoText = "Daten werden verarbeitet... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
              End With
            End If
            For Each vrec As DataRow In rsTotal.Tables(0).Rows
              If _WorkState = eWorkState.CancelQuestioned Then
                _Progress?.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
              End If
              tmpValueH = clsGlobalFunctions.NZ(vrec.Item("Hoehe"), -9999)
              tmpValueA = clsGlobalFunctions.NZ(vrec.Item("Anzahl"), 0)
              _WorkedItems += tmpValueA
              If tmpValueH = -9999 Then
                tmpNoValue += tmpValueA
              Else
                If tmpValueH < _MinHeight Then
                  tmpLower += tmpValueA
                Else
                  If tmpValueH > _MaxHeight Then
                    tmpHeigher += tmpValueA
                  Else
                    For Each iKey In tmpStufen.Keys
                      If tmpValueH <= iKey Then
                        tmpStufen(iKey) += tmpValueA
                        Exit For
                      End If
                    Next
                  End If
                End If
              End If
              _Progress?.PerformStep()
            Next
          End If
        End If
      End If
      ' The progress form is closed before charting; the second close near the end then finds
      ' Nothing and does nothing.
      _Progress?.CloseProgress()
      _Progress = Nothing

      ChartControl.BeginUpdate()
      ' intDS becomes the index of the series about to be added: the existing count when
      ' appending, 0 after clearing. It addresses both the legend text and the border styling of
      ' the new series.
      intDS = ChartControl.Series.Count
      ' Settings are reloaded, given the new legend and title, then stored, so these labels
      ' persist in the application's chart settings.
      _App.Optionen.ChartSettings.LoadData()
      If Not _IsAddSerieToChart Then
        ChartControl.Series.Clear()
        intDS = 0
      End If
      ' n covers every processed record, including no-value, lower and higher counts, even when
      ' those columns are hidden.
      _App.Optionen.ChartSettings.LegendenText(intDS) = "Orogramm (n = " & WorkedItems & ")"
      If nArt > 0 Then
        ArtSearchText = _App.NetObjects.ArtData.ArtData(nArt).DisplayText
        If Not ArtSearchText = "" Then _App.Optionen.ChartSettings.LegendenText(intDS) = ArtSearchText & " (n = " & WorkedItems & ")"
      End If
      _App.Optionen.ChartSettings.Diagrammtitel = "Orogramm"
      _App.Optionen.ChartSettings.Store()
      ' X positions are consecutive indexes from 0. _OrogrammAxisNames maps each one to its label
      ' in the order no value, lower, bands, higher; only the bands are always present.
      iStufe = 0
      _OrogrammAxisNames.Clear()
      tmpSerie = New Chart.ChartSeries("Orogramm")
      If _HeightShowNoValue Then
        tmpSerie.Points.Add(iStufe, tmpNoValue)
        _OrogrammAxisNames.Add(iStufe, "keine Angabe ")
        iStufe += 1
      End If
      If _HeightShowLower Then
        tmpSerie.Points.Add(iStufe, tmpLower)
        _OrogrammAxisNames.Add(iStufe, "unter " & _MinHeight & " m ")
        iStufe += 1
      End If
      For Each akey In tmpStufen.Keys
        tmpSerie.Points.Add(iStufe, tmpStufen(akey))
        _OrogrammAxisNames.Add(iStufe, "bis " & akey & " m ")
        iStufe += 1
      Next
      If _HeightShowHeigher Then
        tmpSerie.Points.Add(iStufe, tmpHeigher)
        _OrogrammAxisNames.Add(iStufe, "über " & _MaxHeight & " m ")
        iStufe += 1
      End If

      With tmpSerie
        .Name = "Orogramm"
        .Type = Chart.ChartSeriesType.Column
        .Text = .Name
      End With
      _ChartAusrichtung = eAusrichtung.Hoch
      ' Grouping labels left by a previous analysis on the first axis are removed so they don't
      ' overlay the new columns.
      ChartControl.Axes(0).GroupingLabels.Clear()
      With ChartControl
        .Series.Add(tmpSerie)
        .Titles(0).Font = New Font("Verdana", 12, FontStyle.Bold)
        .Font = New Font("Verdana", 7, FontStyle.Regular)
        LegendenPosition()

        If _App.Optionen.ChartSettings.IsGradientBackColor Then
          .BackInterior = New BrushInfo(GradientStyle.Horizontal, _App.Optionen.ChartSettings.ChartBackColor, Color.White)
        Else
          .BackInterior = New BrushInfo(_App.Optionen.ChartSettings.ChartBackColor)
        End If
        .ChartArea.BackInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
        .ChartInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
        .BorderAppearance.SkinStyle = ChartBorderSkinStyle.None
        .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        .ChartArea.PrimaryXAxis.HidePartialLabels = True
        .ElementsSpacing = 5
        ' Indexed spacing places columns by point order rather than X value, so all bands are
        ' drawn evenly.
        .Indexed = True
        .ShowToolTips = True
        ' Border styling targets the new series through intDS, so earlier appended series keep
        ' their own style.
        .Series(intDS).Style.Border.Color = Color.Transparent
        .PrimaryXAxis.HidePartialLabels = True
        .PrimaryYAxis.HidePartialLabels = True
        .PrimaryXAxis.DrawGrid = False

        .PrimaryXAxis.LabelRotate = True
        .PrimaryXAxis.LabelRotateAngle = 270
        .PrimaryXAxis.Title = "Höhenstufe"
        .PrimaryYAxis.Title = "Beobachtungen"
      End With
      _Progress?.CloseProgress()
      _Progress = Nothing
      ChartControl.EndUpdate()
    End If
    Return True
  End Function
  ''' <summary>
  ''' Counts finds per MTB value using the same batching, cancellation, progress and chart-building
  ''' steps as the orogram function. It returns False only when there are no GUIDs outside DataBase
  ''' mode or when the user cancels, otherwise True.
  ''' </summary>
  Private Function Analysis_Funde_pro_MTB(nArt As Integer) As Boolean
    ' GUID-Liste erzeugen
    Dim tmpFunde As New SortedList(Of Integer, Integer)
    Dim GUIDSelect As New StringBuilder
    Dim Query As String = ""
    Dim ArtSearchText As String = ""
    Dim rsTotal As DataSet
    Dim tmpKey As Integer = 0
    Dim tmpValue As Integer = 0
    Dim intDS As Integer = 0
    Dim tmpSerie As Chart.ChartSeries

    If _GUIDs.Count = 0 And Not _DataSourceMode = clsEnums.eDataSourceMode.DataBase Then
      SetError("Es sind keine Daten für die Auswertung vorhanden.")
      Return False
    Else
      _WorkedItems = 0

      If _GUIDs.Count > 0 Then
        If _ShowProgress Then
          ' This function always creates a fresh progress form starting at 0 and, unlike the
          ' orogram function, sets no MinDoEventsSteps.
          _Progress = New frmProgress(False)
          With _Progress
            .AllowCancel = True
            .Title = _App.Version.AppTitle
            .MinValue = 0
            .MaxValue = _GUIDs.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Daten werden verarbeitet... Bitte warten..."
            .Show(_App.System.MainWindow)
            .Refresh()
          End With
        End If
        For IX = 0 To _GUIDs.Count - 1
          If _WorkState = eWorkState.CancelQuestioned Then
            _Progress?.CloseProgress()
            _Progress = Nothing
            _WorkState = eWorkState.NoWork
            Return False
          End If
          If GUIDSelect.ToString = "" Then
            GUIDSelect.Append(clsGlobalFunctions.FormatGUID(_GUIDs(IX), _App.Database.OLEDBConnection, ",", True))
          Else
            GUIDSelect.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs(IX), _App.Database.OLEDBConnection, ",", True))
          End If
          If GUIDSelect.ToString.Length > cDBQueryLength Or IX = _GUIDs.Count - 1 Then
            ' Rows with a NULL MTB are excluded in SQL, so the counts and n include only records
            ' that have an MTB.
            Query = "SELECT MIN(MTB) AS MTB, COUNT(MTB) AS Anzahl FROM tblDaten WHERE NOT MTB IS NULL AND GUID_Daten IN (" & GUIDSelect.ToString & ") GROUP BY MTB"
            GUIDSelect.Clear()
            rsTotal = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Query, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            ' A failed or empty batch only flags ErrorOccured; the loop continues so the other
            ' batches still contribute.
            If rsTotal Is Nothing Then _WorkState = eWorkState.ErrorOccured : Continue For
            If rsTotal.Tables(0).Rows.Count = 0 Then
              ' Daten wurden nicht gefunden
              _WorkState = eWorkState.ErrorOccured
              Continue For
            End If
            For Each vrec As DataRow In rsTotal.Tables(0).Rows
              tmpKey = clsGlobalFunctions.NZ(vrec.Item("MTB"), 0)
              tmpValue = clsGlobalFunctions.NZ(vrec.Item("Anzahl"), 0)
              _WorkedItems += tmpValue
              ' One MTB can appear in several batches, so counts are merged by removing and
              ' re-adding the key. Example: MTB 5000 with 3 in batch one and 2 in batch two ends
              ' as 5.
              If tmpFunde.ContainsKey(tmpKey) Then
                tmpValue = tmpFunde(tmpKey) + tmpValue
                tmpFunde.Remove(tmpKey)
              End If
              tmpFunde.Add(tmpKey, tmpValue)
            Next
          End If
          _Progress?.PerformStep()
        Next
      Else
        ' All-records path: one grouped query over the whole table; the progress bar steps once
        ' per result row.
        Query = "SELECT MIN(MTB) AS MTB, COUNT(MTB) AS Anzahl FROM tblDaten WHERE NOT MTB IS NULL GROUP BY MTB"
        rsTotal = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Query, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
        If rsTotal IsNot Nothing Then
          If rsTotal.Tables(0).Rows.Count > 0 Then
            ' Daten
            If _ShowProgress Then
              _Progress = New frmProgress(False)
              With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = rsTotal.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden verarbeitet... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
              End With
            End If
            For Each vrec As DataRow In rsTotal.Tables(0).Rows
              If _WorkState = eWorkState.CancelQuestioned Then
                _Progress?.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
              End If
              ' Per-row handling matches the batch path, including the merge, although a single
              ' grouped result cannot repeat a key.
              tmpKey = clsGlobalFunctions.NZ(vrec.Item("MTB"), 0)
              tmpValue = clsGlobalFunctions.NZ(vrec.Item("Anzahl"), 0)
              _WorkedItems += tmpValue
              If tmpFunde.ContainsKey(tmpKey) Then
                tmpValue = tmpFunde(tmpKey) + tmpValue
                tmpFunde.Remove(tmpKey)
              End If
              tmpFunde.Add(tmpKey, tmpValue)
              _Progress?.PerformStep()
            Next
          End If
        End If
      End If
      _Progress?.CloseProgress()
      _Progress = Nothing

      ChartControl.BeginUpdate()
      intDS = ChartControl.Series.Count
      _App.Optionen.ChartSettings.LoadData()
      ' When not appending, earlier series are cleared and the new series takes index 0.
      If Not _IsAddSerieToChart Then
        ChartControl.Series.Clear()
        intDS = 0
      End If
      _App.Optionen.ChartSettings.LegendenText(intDS) = "Funde pro MTB (n = " & WorkedItems & ")"
      If nArt > 0 Then
        ArtSearchText = _App.NetObjects.ArtData.ArtData(nArt).DisplayText
        If Not ArtSearchText = "" Then _App.Optionen.ChartSettings.LegendenText(intDS) = ArtSearchText & " (n = " & WorkedItems & ")"
      End If
      _App.Optionen.ChartSettings.Diagrammtitel = "Funde pro MTB"
      _App.Optionen.ChartSettings.Store()
      tmpSerie = New Chart.ChartSeries("Funde pro MTB")
      ' Each point uses the MTB number as X and its count as Y, added in ascending MTB order; with
      ' Indexed on they are spaced evenly, not by MTB value.
      For IX = 0 To tmpFunde.Count - 1
        tmpSerie.Points.Add(tmpFunde.Keys(IX), tmpFunde(tmpFunde.Keys(IX)))
      Next

      With tmpSerie
        .Name = "Funde pro MTB"
        .Type = Chart.ChartSeriesType.Column
        .Text = .Name
      End With
      _ChartAusrichtung = eAusrichtung.Hoch
      ' Grouping labels left by a previous analysis are cleared before the new series is added.
      ChartControl.Axes(0).GroupingLabels.Clear()
      With ChartControl
        .Series.Add(tmpSerie)
        .Titles(0).Font = New Font("Verdana", 12, FontStyle.Bold)
        .Font = New Font("Verdana", 7, FontStyle.Regular)
        LegendenPosition()

        If _App.Optionen.ChartSettings.IsGradientBackColor Then
          .BackInterior = New BrushInfo(GradientStyle.Horizontal, _App.Optionen.ChartSettings.ChartBackColor, Color.White)
        Else
          .BackInterior = New BrushInfo(_App.Optionen.ChartSettings.ChartBackColor)
        End If
        .ChartArea.BackInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
        .ChartInterior = New BrushInfo(GradientStyle.None, Color.Transparent, Color.Transparent)
        .BorderAppearance.SkinStyle = ChartBorderSkinStyle.None
        .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        .ChartArea.PrimaryXAxis.HidePartialLabels = True
        .ElementsSpacing = 5
        .Indexed = True
        .ShowToolTips = True
        .Series(intDS).Style.Border.Color = Color.Transparent
        .PrimaryXAxis.HidePartialLabels = True
        .PrimaryYAxis.HidePartialLabels = True
        .PrimaryXAxis.DrawGrid = False

        .PrimaryXAxis.LabelRotate = True
        .PrimaryXAxis.LabelRotateAngle = 270
        ' Rotated 270° labels on the X axis keep long MTB numbers readable under narrow columns.
        .PrimaryXAxis.Title = "MTB"
        .PrimaryYAxis.Title = "Beobachtungen"
      End With
      _Progress?.CloseProgress()
      _Progress = Nothing
      ChartControl.EndUpdate()
    End If
    Return True
  End Function
#End Region ' Private Routines
End Class
