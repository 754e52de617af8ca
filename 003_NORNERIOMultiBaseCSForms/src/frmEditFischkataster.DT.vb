' Builds a column chart of fish counts per length class from the form's 49 count text boxes, and
' maps each class index to its axis label. RefreshChart reads every box through GetValueAnzahl and
' plots the span from the first to the last class with a positive count. It sets tooltip text from
' GetChartLabel, and the ChartFormatAxisLabel handler uses the same function so axis labels and
' tooltips agree. GetTextAnzahl adds an adult and a juvenile count into one display string.
' FillDataLocked sets the shared fields _IsLocked and _GUID_Daten_Locked from the application's
' lock list for the two record GUIDs.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Windows.Forms.Chart

Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Properties"

#End Region

    ''' <summary>
    ''' Rebuilds the chart from scratch on each call. Class indexes 1 to 40 come from the
    ''' single-centimetre boxes and 41 to 49 from the range boxes, so the X value of a point is the
    ''' class index, not a length in cm.
    ''' </summary>
    Private Sub RefreshChart()
        ' Loop counter, used first for class indexes and then for point positions when the
        ' tooltips are set.
        Dim i As Integer = 0
        ' i_Start and i_Ende bound the plotted span. Both stay 0 when no box holds a positive
        ' count.
        Dim i_Start As Integer = 0
        Dim i_Ende As Integer = 0

        ' Old series are removed first, so repeated calls never stack series on the chart.
        ChartControl.Series.Clear()
        ' Visibility depends on the form's adult and juvenile totals, not on the text boxes read
        ' below.
        If (_Anzahl_Adult + _Anzahl_Juvenil) = 0 Then
            ChartControl.Visible = False
        Else
            ChartControl.Visible = True
        End If

        ' A single series holds every column. Its name is the text given here.
        Dim mySeries As New ChartSeries("Anzahl")


        'Worauf untersuchen von - bis
        If GetValueAnzahl(txtAnzahl_01.Value.Trim) > 0 Then
            ' In each block, i_Ende is overwritten by every later box with a positive count, while
            ' i_Start is set only the first time. For example, counts only in boxes 3 and 7 give
            ' i_Start = 3 and i_Ende = 7.
            i_Ende = 1
            If i_Start = 0 Then
                i_Start = 1
            End If
        End If
        If GetValueAnzahl(txtAnzahl_02.Value.Trim) > 0 Then
            i_Ende = 2
            If i_Start = 0 Then
                i_Start = 2
            End If
        End If
        If GetValueAnzahl(txtAnzahl_03.Value.Trim) > 0 Then
            i_Ende = 3
            If i_Start = 0 Then
                i_Start = 3
            End If
        End If
        If GetValueAnzahl(txtAnzahl_04.Value.Trim) > 0 Then
            i_Ende = 4
            If i_Start = 0 Then
                i_Start = 4
            End If
        End If
        If GetValueAnzahl(txtAnzahl_05.Value.Trim) > 0 Then
            i_Ende = 5
            If i_Start = 0 Then
                i_Start = 5
            End If
        End If
        If GetValueAnzahl(txtAnzahl_06.Value.Trim) > 0 Then
            i_Ende = 6
            If i_Start = 0 Then
                i_Start = 6
            End If
        End If
        If GetValueAnzahl(txtAnzahl_07.Value.Trim) > 0 Then
            i_Ende = 7
            If i_Start = 0 Then
                i_Start = 7
            End If
        End If
        If GetValueAnzahl(txtAnzahl_08.Value.Trim) > 0 Then
            i_Ende = 8
            If i_Start = 0 Then
                i_Start = 8
            End If
        End If
        If GetValueAnzahl(txtAnzahl_09.Value.Trim) > 0 Then
            i_Ende = 9
            If i_Start = 0 Then
                i_Start = 9
            End If
        End If
        If GetValueAnzahl(txtAnzahl_10.Value.Trim) > 0 Then
            i_Ende = 10
            If i_Start = 0 Then
                i_Start = 10
            End If
        End If
        If GetValueAnzahl(txtAnzahl_11.Value.Trim) > 0 Then
            i_Ende = 11
            If i_Start = 0 Then
                i_Start = 11
            End If
        End If
        If GetValueAnzahl(txtAnzahl_12.Value.Trim) > 0 Then
            i_Ende = 12
            If i_Start = 0 Then
                i_Start = 12
            End If
        End If
        If GetValueAnzahl(txtAnzahl_13.Value.Trim) > 0 Then
            i_Ende = 13
            If i_Start = 0 Then
                i_Start = 13
            End If
        End If
        If GetValueAnzahl(txtAnzahl_14.Value.Trim) > 0 Then
            i_Ende = 14
            If i_Start = 0 Then
                i_Start = 14
            End If
        End If
        If GetValueAnzahl(txtAnzahl_15.Value.Trim) > 0 Then
            i_Ende = 15
            If i_Start = 0 Then
                i_Start = 15
            End If
        End If
        If GetValueAnzahl(txtAnzahl_16.Value.Trim) > 0 Then
            i_Ende = 16
            If i_Start = 0 Then
                i_Start = 16
            End If
        End If
        If GetValueAnzahl(txtAnzahl_17.Value.Trim) > 0 Then
            i_Ende = 17
            If i_Start = 0 Then
                i_Start = 17
            End If
        End If
        If GetValueAnzahl(txtAnzahl_18.Value.Trim) > 0 Then
            i_Ende = 18
            If i_Start = 0 Then
                i_Start = 18
            End If
        End If
        If GetValueAnzahl(txtAnzahl_19.Value.Trim) > 0 Then
            i_Ende = 19
            If i_Start = 0 Then
                i_Start = 19
            End If
        End If
        If GetValueAnzahl(txtAnzahl_20.Value.Trim) > 0 Then
            i_Ende = 20
            If i_Start = 0 Then
                i_Start = 20
            End If
        End If
        If GetValueAnzahl(txtAnzahl_21.Value.Trim) > 0 Then
            i_Ende = 21
            If i_Start = 0 Then
                i_Start = 21
            End If
        End If
        If GetValueAnzahl(txtAnzahl_22.Value.Trim) > 0 Then
            i_Ende = 22
            If i_Start = 0 Then
                i_Start = 22
            End If
        End If
        If GetValueAnzahl(txtAnzahl_23.Value.Trim) > 0 Then
            i_Ende = 23
            If i_Start = 0 Then
                i_Start = 23
            End If
        End If
        If GetValueAnzahl(txtAnzahl_24.Value.Trim) > 0 Then
            i_Ende = 24
            If i_Start = 0 Then
                i_Start = 24
            End If
        End If
        If GetValueAnzahl(txtAnzahl_25.Value.Trim) > 0 Then
            i_Ende = 25
            If i_Start = 0 Then
                i_Start = 25
            End If
        End If
        If GetValueAnzahl(txtAnzahl_26.Value.Trim) > 0 Then
            i_Ende = 26
            If i_Start = 0 Then
                i_Start = 26
            End If
        End If
        If GetValueAnzahl(txtAnzahl_27.Value.Trim) > 0 Then
            i_Ende = 27
            If i_Start = 0 Then
                i_Start = 27
            End If
        End If
        If GetValueAnzahl(txtAnzahl_28.Value.Trim) > 0 Then
            i_Ende = 28
            If i_Start = 0 Then
                i_Start = 28
            End If
        End If
        If GetValueAnzahl(txtAnzahl_29.Value.Trim) > 0 Then
            i_Ende = 29
            If i_Start = 0 Then
                i_Start = 29
            End If
        End If
        If GetValueAnzahl(txtAnzahl_30.Value.Trim) > 0 Then
            i_Ende = 30
            If i_Start = 0 Then
                i_Start = 30
            End If
        End If
        If GetValueAnzahl(txtAnzahl_31.Value.Trim) > 0 Then
            i_Ende = 31
            If i_Start = 0 Then
                i_Start = 31
            End If
        End If
        If GetValueAnzahl(txtAnzahl_32.Value.Trim) > 0 Then
            i_Ende = 32
            If i_Start = 0 Then
                i_Start = 32
            End If
        End If
        If GetValueAnzahl(txtAnzahl_33.Value.Trim) > 0 Then
            i_Ende = 33
            If i_Start = 0 Then
                i_Start = 33
            End If
        End If
        If GetValueAnzahl(txtAnzahl_34.Value.Trim) > 0 Then
            i_Ende = 34
            If i_Start = 0 Then
                i_Start = 34
            End If
        End If
        If GetValueAnzahl(txtAnzahl_35.Value.Trim) > 0 Then
            i_Ende = 35
            If i_Start = 0 Then
                i_Start = 35
            End If
        End If
        If GetValueAnzahl(txtAnzahl_36.Value.Trim) > 0 Then
            i_Ende = 36
            If i_Start = 0 Then
                i_Start = 36
            End If
        End If
        If GetValueAnzahl(txtAnzahl_37.Value.Trim) > 0 Then
            i_Ende = 37
            If i_Start = 0 Then
                i_Start = 37
            End If
        End If
        If GetValueAnzahl(txtAnzahl_38.Value.Trim) > 0 Then
            i_Ende = 38
            If i_Start = 0 Then
                i_Start = 38
            End If
        End If
        If GetValueAnzahl(txtAnzahl_39.Value.Trim) > 0 Then
            i_Ende = 39
            If i_Start = 0 Then
                i_Start = 39
            End If
        End If
        If GetValueAnzahl(txtAnzahl_40.Value.Trim) > 0 Then
            i_Ende = 40
            If i_Start = 0 Then
                i_Start = 40
            End If
        End If
        ' From here the range boxes continue the numbering at 41, so their index is their position
        ' in this sequence and not a length value.
        If GetValueAnzahl(txtAnzahl_40_45.Value.Trim) > 0 Then
            i_Ende = 41
            If i_Start = 0 Then
                i_Start = 41
            End If
        End If
        If GetValueAnzahl(txtAnzahl_45_50.Value.Trim) > 0 Then
            i_Ende = 42
            If i_Start = 0 Then
                i_Start = 42
            End If
        End If
        If GetValueAnzahl(txtAnzahl_50_55.Value.Trim) > 0 Then
            i_Ende = 43
            If i_Start = 0 Then
                i_Start = 43
            End If
        End If
        If GetValueAnzahl(txtAnzahl_55_60.Value.Trim) > 0 Then
            i_Ende = 44
            If i_Start = 0 Then
                i_Start = 44
            End If
        End If
        If GetValueAnzahl(txtAnzahl_60_70.Value.Trim) > 0 Then
            i_Ende = 45
            If i_Start = 0 Then
                i_Start = 45
            End If
        End If
        If GetValueAnzahl(txtAnzahl_70_80.Value.Trim) > 0 Then
            i_Ende = 46
            If i_Start = 0 Then
                i_Start = 46
            End If
        End If
        If GetValueAnzahl(txtAnzahl_80_90.Value.Trim) > 0 Then
            i_Ende = 47
            If i_Start = 0 Then
                i_Start = 47
            End If
        End If
        If GetValueAnzahl(txtAnzahl_90_100.Value.Trim) > 0 Then
            i_Ende = 48
            If i_Start = 0 Then
                i_Start = 48
            End If
        End If
        If GetValueAnzahl(txtAnzahl_100.Value.Trim) > 0 Then
            i_Ende = 49
            If i_Start = 0 Then
                i_Start = 49
            End If
        End If

        ' Every index between the bounds is plotted, including classes whose count is 0 or not
        ' numeric, so gaps inside the span show as empty columns while empty classes outside it
        ' are left off. When no count is positive, the loop runs only for i = 0, which no case
        ' matches, so the series stays empty.
        For i = i_Start To i_Ende
            ' Each case must read the same box that set the bounds for that index, or the plotted
            ' span and the values would no longer match.
            Select Case i
                Case 1
                    mySeries.Points.Add(1, GetValueAnzahl(txtAnzahl_01.Value.Trim))
                Case 2
                    mySeries.Points.Add(2, GetValueAnzahl(txtAnzahl_02.Value.Trim))
                Case 3
                    mySeries.Points.Add(3, GetValueAnzahl(txtAnzahl_03.Value.Trim))
                Case 4
                    mySeries.Points.Add(4, GetValueAnzahl(txtAnzahl_04.Value.Trim))
                Case 5
                    mySeries.Points.Add(5, GetValueAnzahl(txtAnzahl_05.Value.Trim))
                Case 6
                    mySeries.Points.Add(6, GetValueAnzahl(txtAnzahl_06.Value.Trim))
                Case 7
                    mySeries.Points.Add(7, GetValueAnzahl(txtAnzahl_07.Value.Trim))
                Case 8
                    mySeries.Points.Add(8, GetValueAnzahl(txtAnzahl_08.Value.Trim))
                Case 9
                    mySeries.Points.Add(9, GetValueAnzahl(txtAnzahl_09.Value.Trim))
                Case 10
                    mySeries.Points.Add(10, GetValueAnzahl(txtAnzahl_10.Value.Trim))
                Case 11
                    mySeries.Points.Add(11, GetValueAnzahl(txtAnzahl_11.Value.Trim))
                Case 12
                    mySeries.Points.Add(12, GetValueAnzahl(txtAnzahl_12.Value.Trim))
                Case 13
                    mySeries.Points.Add(13, GetValueAnzahl(txtAnzahl_13.Value.Trim))
                Case 14
                    mySeries.Points.Add(14, GetValueAnzahl(txtAnzahl_14.Value.Trim))
                Case 15
                    mySeries.Points.Add(15, GetValueAnzahl(txtAnzahl_15.Value.Trim))
                Case 16
                    mySeries.Points.Add(16, GetValueAnzahl(txtAnzahl_16.Value.Trim))
                Case 17
                    mySeries.Points.Add(17, GetValueAnzahl(txtAnzahl_17.Value.Trim))
                Case 18
                    mySeries.Points.Add(18, GetValueAnzahl(txtAnzahl_18.Value.Trim))
                Case 19
                    mySeries.Points.Add(19, GetValueAnzahl(txtAnzahl_19.Value.Trim))
                Case 20
                    mySeries.Points.Add(20, GetValueAnzahl(txtAnzahl_20.Value.Trim))
                Case 21
                    mySeries.Points.Add(21, GetValueAnzahl(txtAnzahl_21.Value.Trim))
                Case 22
                    mySeries.Points.Add(22, GetValueAnzahl(txtAnzahl_22.Value.Trim))
                Case 23
                    mySeries.Points.Add(23, GetValueAnzahl(txtAnzahl_23.Value.Trim))
                Case 24
                    mySeries.Points.Add(24, GetValueAnzahl(txtAnzahl_24.Value.Trim))
                Case 25
                    mySeries.Points.Add(25, GetValueAnzahl(txtAnzahl_25.Value.Trim))
                Case 26
                    mySeries.Points.Add(26, GetValueAnzahl(txtAnzahl_26.Value.Trim))
                Case 27
                    mySeries.Points.Add(27, GetValueAnzahl(txtAnzahl_27.Value.Trim))
                Case 28
                    mySeries.Points.Add(28, GetValueAnzahl(txtAnzahl_28.Value.Trim))
                Case 29
                    mySeries.Points.Add(29, GetValueAnzahl(txtAnzahl_29.Value.Trim))
                Case 30
                    mySeries.Points.Add(30, GetValueAnzahl(txtAnzahl_30.Value.Trim))
                Case 31
                    mySeries.Points.Add(31, GetValueAnzahl(txtAnzahl_31.Value.Trim))
                Case 32
                    mySeries.Points.Add(32, GetValueAnzahl(txtAnzahl_32.Value.Trim))
                Case 33
                    mySeries.Points.Add(33, GetValueAnzahl(txtAnzahl_33.Value.Trim))
                Case 34
                    mySeries.Points.Add(34, GetValueAnzahl(txtAnzahl_34.Value.Trim))
                Case 35
                    mySeries.Points.Add(35, GetValueAnzahl(txtAnzahl_35.Value.Trim))
                Case 36
                    mySeries.Points.Add(36, GetValueAnzahl(txtAnzahl_36.Value.Trim))
                Case 37
                    mySeries.Points.Add(37, GetValueAnzahl(txtAnzahl_37.Value.Trim))
                Case 38
                    mySeries.Points.Add(38, GetValueAnzahl(txtAnzahl_38.Value.Trim))
                Case 39
                    mySeries.Points.Add(39, GetValueAnzahl(txtAnzahl_39.Value.Trim))
                Case 40
                    mySeries.Points.Add(40, GetValueAnzahl(txtAnzahl_40.Value.Trim))
                Case 41
                    ' The X value is the class index 41, not 40 or 45. The label text is supplied
                    ' later by GetChartLabel.
                    mySeries.Points.Add(41, GetValueAnzahl(txtAnzahl_40_45.Value.Trim))
                Case 42
                    mySeries.Points.Add(42, GetValueAnzahl(txtAnzahl_45_50.Value.Trim))
                Case 43
                    mySeries.Points.Add(43, GetValueAnzahl(txtAnzahl_50_55.Value.Trim))
                Case 44
                    mySeries.Points.Add(44, GetValueAnzahl(txtAnzahl_55_60.Value.Trim))
                Case 45
                    mySeries.Points.Add(45, GetValueAnzahl(txtAnzahl_60_70.Value.Trim))
                Case 46
                    mySeries.Points.Add(46, GetValueAnzahl(txtAnzahl_70_80.Value.Trim))
                Case 47
                    mySeries.Points.Add(47, GetValueAnzahl(txtAnzahl_80_90.Value.Trim))
                Case 48
                    mySeries.Points.Add(48, GetValueAnzahl(txtAnzahl_90_100.Value.Trim))
                Case 49
                    mySeries.Points.Add(49, GetValueAnzahl(txtAnzahl_100.Value.Trim))
            End Select
        Next
        ' Points are already added in rising X order, so sorting does not change their order here.
        With mySeries
            .SortPoints = True
            .Type = ChartSeriesType.Column
        End With

        ' Style index i is matched to point i, which holds because the points stay in insertion
        ' order. An empty series skips the loop.
        For i = 0 To mySeries.Points.Count - 1
            ' The tooltip shows the class label, the unit and the count. For example, index 5 with
            ' 8 fish gives "5 cm: 8", and index 41 with 12 fish gives "41-45 cm: 12".
            mySeries.Styles(i).ToolTip = String.Format("{0}: {1}", GetChartLabel(CInt(mySeries.Points(i).X)) & " cm", mySeries.Points(i).YValues(0))
        Next

        ' The series is added only after its points and tooltips are set, and Refresh then redraws
        ' the chart with them.
        With ChartControl
            .Series.Add(mySeries)
            .ShowToolTips = True
            .PrimaryXAxis.DrawGrid = False
            .PrimaryXAxis.LabelRotate = True
            ' Rotating the labels by 270 degrees turns them vertical, so range labels such as
            ' "91-100" do not overlap at 49 column positions.
            .PrimaryXAxis.LabelRotateAngle = 270
            .PrimaryXAxis.Title = "Länge (cm)"
            .PrimaryYAxis.Title = "Anzahl (n)"
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Turns a class index into its display text. Indexes 1 to 40 return the number itself, 41 to
    ''' 49 return the range texts, and any other value returns an empty string.
    ''' </summary>
    Private Function GetChartLabel(ItemNumber As Integer) As String
        ' The loop returns CStr of the index for any value from 1 to 40, so it acts as a range
        ' check.
        For i As Integer = 1 To 40
            If ItemNumber = i Then
                Return CStr(i)
            End If
        Next

        ' These texts must stay in step with the order of the range boxes that RefreshChart maps
        ' to indexes 41 to 49.
        Select Case ItemNumber
            Case 41
                Return "41-45"
            Case 42
                Return "46-50"
            Case 43
                Return "51-55"
            Case 44
                Return "56-60"
            Case 45
                Return "61-70"
            Case 46
                Return "71-80"
            Case 47
                Return "81-90"
            Case 48
                Return "91-100"
            Case 49
                Return "> 100"
        End Select

        ' Reached for 0, negative numbers and anything above 49, so axis ticks outside the class
        ' range get no visible label.
        Return ""
    End Function
    ''' <summary>
    ''' Swaps the chart's numeric labels on the primary horizontal axis for class labels. Labels on
    ''' other axes are left to the chart's default formatting.
    ''' </summary>
    Private Sub ChartControl_ChartFormatAxisLabel(sender As System.Object, e As Syncfusion.Windows.Forms.Chart.ChartFormatAxisLabelEventArgs) Handles ChartControl.ChartFormatAxisLabel
        If e.IsAxisPrimary = True Then
            If e.AxisOrientation = ChartOrientation.Horizontal Then
                ' CInt rounds the tick value, so a tick at 41 shows "41-45", while a tick at 0 or
                ' 50 maps to an empty label.
                e.Label = GetChartLabel(CInt(e.Value))
                ' Handled tells the chart to use the label set here instead of its own text.
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sums the adult and juvenile counts for display. A missing value counts as 0, so two missing
    ''' values give "0" rather than an empty string.
    ''' </summary>
    Private Function GetTextAnzahl(DataBaseValue_Adult As System.Nullable(Of Integer),
                            DataBaseValue_Juvenil As System.Nullable(Of Integer)) As String

        Dim i As Integer = 0

        ' Each nullable value is added only when it holds a value, so one null does not discard
        ' the other count.
        If DataBaseValue_Adult.HasValue = True Then
            i = i + DataBaseValue_Adult.Value
        End If
        If DataBaseValue_Juvenil.HasValue = True Then
            i = i + DataBaseValue_Juvenil.Value
        End If
        ' The text is formatted by ToString with the current culture's number rules.
        Return i.ToString()

    End Function
    ''' <summary>
    ''' Reads a count from box text. Text that the shared IsNumber check rejects gives 0, so such a
    ''' box is neither plotted as a value nor used to set the chart bounds.
    ''' </summary>
    Private Function GetValueAnzahl(sValue As String) As Integer
        ' The trimmed text is checked, and the same trimmed text is converted below, so the check
        ' and the conversion see the same input.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) = False Then Return 0
        ' CInt rounds any fraction to the nearest integer, with halves going to the even
        ' neighbour, so "2.5" gives 2 and "3.5" gives 4.
        Return CInt(sValue.Trim())
    End Function

#Region "Locked / Unlocked"
    ''' <summary>
    ''' Sets _IsLocked and _GUID_Daten_Locked from the application's lock list, looking at the main
    ''' record first and the juvenile record second.
    ''' </summary>
    Private Sub FillDataLocked()

        ' If the stored locked GUID already matches either record's GUID, the method leaves the
        ' lock state as it is and does not ask the lock list again.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten_Locked, GUID_Daten) = True Then Return
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten_Locked, GUID_Daten_Juvenil) = True Then Return

        ' The flag is cleared before the checks, so it ends up True only when one of the two lock
        ' lookups below reports a lock.
        _IsLocked = False
        ' The main record is checked first. When both records are locked, the main record's GUID
        ' is the one stored. When neither is locked, _GUID_Daten_Locked keeps its previous value.
        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then
            _IsLocked = True
            _GUID_Daten_Locked = GUID_Daten
        ElseIf _App.NetObjects.LockItems.Item_Locked(GUID_Daten_Juvenil) = True Then
            ' Reached only when the main record is not reported as locked, so the juvenile
            ' record's GUID is stored in its place.
            _IsLocked = True
            _GUID_Daten_Locked = GUID_Daten_Juvenil
        End If

    End Sub
#End Region

End Class
