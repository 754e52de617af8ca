' Draws a column chart of how many records fall in each year, then offers two helpers that build
' SQL filter fragments for territory IDs and a date range. The chart function counts either the
' records in _GUIDs, queried in batches, or the whole tblDaten table when the list is empty in
' database mode. It adds the counts into a year-sorted map, fills missing years with zero, stores
' legend and title text in the chart settings, and then styles ChartControl. Cancellation is
' detected through _WorkState, which another part of the class must set, and _WorkedItems carries
' the total shown as "n" in the legend.
Imports clsEnums = NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.Forms
Imports Syncfusion.Windows.Forms.Chart

Partial Public Class ctlAnalysis
    Inherits UserControl

    ' Chart

    ' wolf

#Region "Analysis Funktionen"

    ''' <summary>
    ''' Returns False when there is nothing to evaluate or the user cancels, and True once the
    ''' series is drawn. A positive nArt replaces the generic legend text with that entry's display
    ''' text.
    ''' </summary>
    Private Function Analysis_Funde_pro_Jahr(ByVal nArt As Integer) As Boolean

        ' Maps year to count, kept in ascending year order, so Keys(0) is the earliest year and
        ' the last key is the latest.
        Dim mySortedList As New SortedList(Of Integer, Integer)
        Dim sDBSelectCondition As New StringBuilder
        Dim TempDataSet As DataSet

        Dim sSQL As String = ""
        Dim sArtName As String = ""

        Dim nJahr As Integer
        Dim nAnzahl As Integer
        Dim ndx As Integer

        ' An empty GUID list is an error only outside database mode; in database mode it falls
        ' through to the whole-table query below.
        If _GUIDs.Count = 0 And _DataSourceMode <> clsEnums.eDataSourceMode.DataBase Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        ' Reset per run, because it becomes the "n =" figure in the legend text.
        _WorkedItems = 0

        If _GUIDs.Count > 0 Then

            If _ShowProgress Then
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

            ' GUIDs are collected into one comma-separated list until it grows past cDBQueryLength
            ' or the last GUID is reached, and then one query runs per batch. For example, with 5
            ' GUIDs and the limit never exceeded, only the pass with ndx = 4 runs a query,
            ' covering all five.
            For ndx = 0 To _GUIDs.Count - 1
                ' Checked once per GUID, so a cancel takes effect between batches; the progress
                ' window is closed and the state reset before returning False.
                If _WorkState = eWorkState.CancelQuestioned Then
                    If _Progress IsNot Nothing Then _Progress.CloseProgress()
                    _Progress = Nothing
                    _WorkState = eWorkState.NoWork
                    Return False
                End If

                If sDBSelectCondition.ToString = "" Then
                    sDBSelectCondition.Append(clsGlobalFunctions.FormatGUID(_GUIDs(ndx), _App.Database.OLEDBConnection, ",", True))
                Else
                    sDBSelectCondition.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs(ndx), _App.Database.OLEDBConnection, ",", True))
                End If

                If sDBSelectCondition.ToString.Length > cDBQueryLength Or ndx = _GUIDs.Count - 1 Then

                    ' With GROUP BY Jahr, MIN(Jahr) is just the group's year and COUNT(Jahr) is
                    ' the number of rows in that year within this batch.
                    sSQL = "SELECT MIN(Jahr) AS Jahr, COUNT(Jahr) AS Anzahl FROM tblDaten" & _
                                  " WHERE NOT Jahr IS NULL " & _
                                    " AND GUID_Daten IN (" & sDBSelectCondition.ToString & ")" & _
                                  " GROUP BY Jahr"

                    ' Cleared before the query runs, so the next batch starts empty even when this
                    ' batch's query returns nothing.
                    sDBSelectCondition.Clear()

                    TempDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

                    ' Continue For skips the rest of this pass, including the PerformStep call
                    ' below.
                    If TempDataSet Is Nothing Then Continue For
                    If TempDataSet.Tables(0).Rows.Count = 0 Then Continue For

                    For Each TempDataRow As DataRow In TempDataSet.Tables(0).Rows

                        nJahr = CType(clsGlobalFunctions.NZ(TempDataRow.Item("Jahr"), 0), Integer)
                        nAnzahl = CType(clsGlobalFunctions.NZ(TempDataRow.Item("Anzahl"), 0), Integer)

                        _WorkedItems = _WorkedItems + nAnzahl

                        ' The same year can come back from several batches, so its count is
                        ' summed: 3 rows for a year in one batch and 2 in a later one give 5.
                        If mySortedList.ContainsKey(nJahr) Then
                            nAnzahl = mySortedList.Item(nJahr) + nAnzahl
                            mySortedList.Remove(nJahr)
                        End If
                        mySortedList.Add(nJahr, nAnzahl)
                    Next

                End If

                If _Progress IsNot Nothing Then _Progress.PerformStep()

            Next

        Else

            ' Whole-table variant: there are no GUID conditions and no batching, and there is one
            ' result row per distinct year.
            sSQL = "SELECT MIN(Jahr) AS Jahr, COUNT(Jahr) AS Anzahl FROM tblDaten" & _
                      " WHERE NOT Jahr IS NULL" & _
                      " GROUP BY Jahr"
            TempDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

            If TempDataSet IsNot Nothing Then
                If TempDataSet.Tables(0).Rows.Count > 0 Then

                    ' Here the progress maximum is the number of year groups, not the number of
                    ' records, and the bar moves one step per group.
                    If _ShowProgress Then
                        _Progress = New frmProgress(False)
                        With _Progress
                            .AllowCancel = True
                            .Title = _App.Version.AppTitle
                            .MinValue = 0
                            .MaxValue = TempDataSet.Tables(0).Rows.Count
                            .Value = 0
                            .Increment = 1
                            .InfoText = "Daten werden verarbeitet... Bitte warten..."
                            .Show(_App.System.MainWindow)
                            .Refresh()
                        End With
                    End If

                    For Each TempDataRow As DataRow In TempDataSet.Tables(0).Rows
                        If _WorkState = eWorkState.CancelQuestioned Then
                            If _Progress IsNot Nothing Then _Progress.CloseProgress()
                            _Progress = Nothing
                            _WorkState = eWorkState.NoWork
                            Return False
                        End If

                        nJahr = CType(clsGlobalFunctions.NZ(TempDataRow.Item("Jahr"), 0), Integer)
                        nAnzahl = CType(clsGlobalFunctions.NZ(TempDataRow.Item("Anzahl"), 0), Integer)

                        _WorkedItems = _WorkedItems + nAnzahl

                        If mySortedList.ContainsKey(nJahr) Then
                            nAnzahl = mySortedList.Item(nJahr) + nAnzahl
                            mySortedList.Remove(nJahr)
                        End If
                        mySortedList.Add(nJahr, nAnzahl)

                        If _Progress IsNot Nothing Then _Progress.PerformStep()
                    Next

                End If
            End If

        End If

        If _Progress IsNot Nothing Then _Progress.CloseProgress()
        _Progress = Nothing

        ' Adds every year between the first and last with a count of 0. For keys 2001 and 2004,
        ' the years 2002 and 2003 are added as zero columns. The For bounds are read once, so the
        ' additions do not change the range.
        If mySortedList.Count > 0 Then
            For ndx = mySortedList.Keys(0) To mySortedList.Keys(mySortedList.Count - 1)
                If mySortedList.ContainsKey(ndx) = False Then mySortedList.Add(ndx, 0)
            Next
        End If

        Me.ChartControl.BeginUpdate()
        ' The position the new series will take; in add mode it follows the existing series.
        Dim index As Integer = Me.ChartControl.Series.Count

        ' bisherige Grafiken löschen
        _App.Optionen.ChartSettings.LoadData()

        ' In replace mode, old series are removed, so the new series sits at index 0.
        If _IsAddSerieToChart = False Then

            Me.ChartControl.Series.Clear()
            index = 0

        End If

        ' Legend text and title are written into the chart settings by series index and saved with
        ' Store, after LoadData refreshed them.
        _App.Optionen.ChartSettings.LegendenText(index) = "Funde pro Jahr (n = " & Me.WorkedItems & ")"

        If nArt > 0 Then

            sArtName = _App.NetObjects.ArtData.ArtData(nArt).DisplayText
            If sArtName <> "" Then _App.Optionen.ChartSettings.LegendenText(index) = sArtName & " (n = " & Me.WorkedItems & ")"

        End If

        _App.Optionen.ChartSettings.Diagrammtitel = "Funde pro Jahr"
        _App.Optionen.ChartSettings.Store()

        Dim mySeries As New ChartSeries("Funde pro Jahr")

        ' Each point has the year as its x value and the count as its y value, added in ascending
        ' year order.
        For ndx = 0 To mySortedList.Count - 1
            mySeries.Points.Add(mySortedList.Keys(ndx), mySortedList.Item(mySortedList.Keys(ndx)))
        Next

        With mySeries
            .Name = "Funde pro Jahr"
            .Type = ChartSeriesType.Column
            .Text = .Name
        End With

        _ChartAusrichtung = eAusrichtung.Hoch

        Me.ChartControl.Axes(0).GroupingLabels.Clear()

        With Me.ChartControl
            .Series.Add(mySeries)

            .Titles(0).Font = New Font("Verdana", 12, FontStyle.Bold)
            .Font = New Font("Verdana", 7, FontStyle.Regular)

            LegendenPosition()

            If _App.Optionen.ChartSettings.IsGradientBackColor Then
                .BackInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, _App.Optionen.ChartSettings.ChartBackColor, Color.White)
            Else
                .BackInterior = New Syncfusion.Drawing.BrushInfo(_App.Optionen.ChartSettings.ChartBackColor)
            End If

            .ChartArea.BackInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.BackwardDiagonal, Color.Transparent, Color.Transparent)
            .ChartInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.BackwardDiagonal, Color.Transparent, Color.Transparent)
            .BorderAppearance.SkinStyle = ChartBorderSkinStyle.None

            .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            .ChartArea.PrimaryXAxis.HidePartialLabels = True

            .ElementsSpacing = 5
            ' Indexed plots points by their order rather than by x value, so the zero-filled years
            ' above keep each year in its own column.
            .Indexed = True
            .ShowToolTips = True

            ' Series(index) is the series just added, because index equals the series count before
            ' the Add, or 0 after a clear.
            .Series(index).Style.Border.Color = Color.Transparent
            .Series(index).Style.Interior = New Syncfusion.Drawing.BrushInfo(_App.Optionen.ChartSettings.BarColor(index))

            .PrimaryXAxis.HidePartialLabels = True
            .PrimaryYAxis.HidePartialLabels = True

            .PrimaryXAxis.DrawGrid = False

            .PrimaryXAxis.LabelRotate = True
            .PrimaryXAxis.LabelRotateAngle = 270

            .PrimaryXAxis.Title = "Jahr"
            .PrimaryYAxis.Title = "Beobachtungen"

        End With
        Me.ChartControl.EndUpdate()

        Return True

    End Function

#End Region

#Region "Wolf"

    ''' <summary>
    ''' Returns a subquery condition that matches records whose tblDetails row with ID_UF=111 has
    ''' one of the selected territory IDs as Wert; the IDs are quoted as text. Returns an empty
    ''' string when the ID list is Nothing or empty.
    ''' </summary>
    Private Function GetQuery_Wolf_Territorium() As String

        Dim mySB As New StringBuilder
        Dim nIdTerritorium As Integer

        If _Wolf_IDs_Territorium Is Nothing = False Then
            If _Wolf_IDs_Territorium.Count > 0 Then

                mySB.Clear()

                For Each nIdTerritorium In _Wolf_IDs_Territorium
                    If mySB.Length > 0 Then mySB.Append(",")
                    mySB.Append("'" & nIdTerritorium & "'")
                Next

                Return " GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=111 AND Wert IN (" & mySB.ToString & "))"

            End If
        End If
        Return ""

    End Function

    ''' <summary>
    ''' Explicit start and end dates take priority over _Wolf_Wolfsjahr. The end bound is exclusive
    ''' and moved one day later, so records on the end day itself are still included.
    ''' </summary>
    Private Function GetQuery_Wolf_Zeitraum() As String

        If _Wolf_DatumStart.HasValue AndAlso _Wolf_DatumEnde.HasValue Then
            Return "Datum >= " & clsGlobalFunctions.FormatDate(_Wolf_DatumStart, _App.Database.OLEDBConnection, False) & _
                    " AND Datum < " & clsGlobalFunctions.FormatDate(DateAdd(DateInterval.Day, 1, _Wolf_DatumEnde.Value), _App.Database.OLEDBConnection, False)
        ElseIf _Wolf_DatumStart.HasValue Then
            ' With only a start date set, the range has no upper bound.
            Return "Datum >= " & clsGlobalFunctions.FormatDate(_Wolf_DatumStart, _App.Database.OLEDBConnection, False)
        ElseIf _Wolf_DatumEnde.HasValue Then
            ' With only an end date set, the range has no lower bound, and the end day is again
            ' included.
            Return "Datum < " & clsGlobalFunctions.FormatDate(DateAdd(DateInterval.Day, 1, _Wolf_DatumEnde.Value), _App.Database.OLEDBConnection, False)
        ElseIf _Wolf_Wolfsjahr > 0 Then
            ' Wolfsjahr Beginnt 1.5 Endet 30.4
            Return "Datum >= " & clsGlobalFunctions.FormatDate(New Date(_Wolf_Wolfsjahr, 5, 1), _App.Database.OLEDBConnection, False) & _
                       " AND Datum < " & clsGlobalFunctions.FormatDate(New Date(_Wolf_Wolfsjahr + 1, 5, 1), _App.Database.OLEDBConnection, False)
        Else
            ' Returns an empty string when no dates are set and _Wolf_Wolfsjahr is not positive,
            ' so callers must handle an empty condition.
            Return ""
        End If

    End Function

#End Region

End Class
