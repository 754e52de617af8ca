' Builds a count-per-length chart from 49 text fields, covering the single steps 1 to 40 and nine
' wider classes after them, and keeps the chart's axis labels and tooltips in step with the same
' class numbering. RefreshChart reads every field through GetValueAnzahl, trims the plotted range
' to the outermost non-zero classes and hands the series to the chart control for a rebuild.
' GetChartLabel is the one mapping from class number to text, and both the tooltips and the
' horizontal-axis label event use it. The file also holds helpers that add the two nullable counts
' and record which of two data records carries a lock.
Imports NORNERIO.MultiBaseCS.Interfaces

Namespace DevEx
Partial Public Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Chart"

    ''' <summary>
    ''' Rebuilds the chart completely on each call, so it can be called again after any count field
    ''' changes without leaving old points behind. The class number, not the field value, becomes
    ''' the X argument, which keeps the axis evenly spaced even though classes 41 to 49 span wider
    ''' length ranges.
    ''' </summary>
    Private Sub RefreshChart()

        ' Both indices stay 0 until a field with a positive count is found, so 0 means "nothing
        ' found". The first index is set only once, while the last one is overwritten by every
        ' later hit.
        Dim myFirstVisibleIndex As Integer = 0
        Dim myLastVisibleIndex As Integer = 0

        ' Old series are removed first, because SerieHinzufuegen below would otherwise add a
        ' second "Anzahl" series next to the previous one.
        ChartControl.SerienLeeren()

        ' Visibility depends on the stored adult and juvenile totals, not on the count fields read
        ' below. The chart item can therefore be hidden while points are still built, or shown
        ' with no points.
        itemChart.Visibility = Sichtbarkeit(_Anzahl_Adult + _Anzahl_Juvenil > 0)

        ' All points of the refresh go into this one series, and its reference is needed
        ' afterwards for sorting and tooltips.
        Dim mySerie As DevExpress.XtraCharts.Series =
            ChartControl.SerieHinzufuegen("Anzahl")


        ' Each block checks one class in ascending order, and blank or non-numeric text counts as
        ' 0. Example: if only fields 03 and 05 hold positive counts, the first index ends at 3 and
        ' the last at 5.
        If GetValueAnzahl(txtAnzahl_01.Value.Trim) > 0 Then
            myLastVisibleIndex = 1
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 1
        End If
        If GetValueAnzahl(txtAnzahl_02.Value.Trim) > 0 Then
            myLastVisibleIndex = 2
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 2
        End If
        If GetValueAnzahl(txtAnzahl_03.Value.Trim) > 0 Then
            myLastVisibleIndex = 3
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 3
        End If
        If GetValueAnzahl(txtAnzahl_04.Value.Trim) > 0 Then
            myLastVisibleIndex = 4
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 4
        End If
        If GetValueAnzahl(txtAnzahl_05.Value.Trim) > 0 Then
            myLastVisibleIndex = 5
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 5
        End If
        If GetValueAnzahl(txtAnzahl_06.Value.Trim) > 0 Then
            myLastVisibleIndex = 6
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 6
        End If
        If GetValueAnzahl(txtAnzahl_07.Value.Trim) > 0 Then
            myLastVisibleIndex = 7
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 7
        End If
        If GetValueAnzahl(txtAnzahl_08.Value.Trim) > 0 Then
            myLastVisibleIndex = 8
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 8
        End If
        If GetValueAnzahl(txtAnzahl_09.Value.Trim) > 0 Then
            myLastVisibleIndex = 9
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 9
        End If
        If GetValueAnzahl(txtAnzahl_10.Value.Trim) > 0 Then
            myLastVisibleIndex = 10
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 10
        End If
        If GetValueAnzahl(txtAnzahl_11.Value.Trim) > 0 Then
            myLastVisibleIndex = 11
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 11
        End If
        If GetValueAnzahl(txtAnzahl_12.Value.Trim) > 0 Then
            myLastVisibleIndex = 12
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 12
        End If
        If GetValueAnzahl(txtAnzahl_13.Value.Trim) > 0 Then
            myLastVisibleIndex = 13
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 13
        End If
        If GetValueAnzahl(txtAnzahl_14.Value.Trim) > 0 Then
            myLastVisibleIndex = 14
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 14
        End If
        If GetValueAnzahl(txtAnzahl_15.Value.Trim) > 0 Then
            myLastVisibleIndex = 15
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 15
        End If
        If GetValueAnzahl(txtAnzahl_16.Value.Trim) > 0 Then
            myLastVisibleIndex = 16
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 16
        End If
        If GetValueAnzahl(txtAnzahl_17.Value.Trim) > 0 Then
            myLastVisibleIndex = 17
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 17
        End If
        If GetValueAnzahl(txtAnzahl_18.Value.Trim) > 0 Then
            myLastVisibleIndex = 18
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 18
        End If
        If GetValueAnzahl(txtAnzahl_19.Value.Trim) > 0 Then
            myLastVisibleIndex = 19
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 19
        End If
        If GetValueAnzahl(txtAnzahl_20.Value.Trim) > 0 Then
            myLastVisibleIndex = 20
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 20
        End If
        If GetValueAnzahl(txtAnzahl_21.Value.Trim) > 0 Then
            myLastVisibleIndex = 21
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 21
        End If
        If GetValueAnzahl(txtAnzahl_22.Value.Trim) > 0 Then
            myLastVisibleIndex = 22
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 22
        End If
        If GetValueAnzahl(txtAnzahl_23.Value.Trim) > 0 Then
            myLastVisibleIndex = 23
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 23
        End If
        If GetValueAnzahl(txtAnzahl_24.Value.Trim) > 0 Then
            myLastVisibleIndex = 24
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 24
        End If
        If GetValueAnzahl(txtAnzahl_25.Value.Trim) > 0 Then
            myLastVisibleIndex = 25
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 25
        End If
        If GetValueAnzahl(txtAnzahl_26.Value.Trim) > 0 Then
            myLastVisibleIndex = 26
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 26
        End If
        If GetValueAnzahl(txtAnzahl_27.Value.Trim) > 0 Then
            myLastVisibleIndex = 27
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 27
        End If
        If GetValueAnzahl(txtAnzahl_28.Value.Trim) > 0 Then
            myLastVisibleIndex = 28
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 28
        End If
        If GetValueAnzahl(txtAnzahl_29.Value.Trim) > 0 Then
            myLastVisibleIndex = 29
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 29
        End If
        If GetValueAnzahl(txtAnzahl_30.Value.Trim) > 0 Then
            myLastVisibleIndex = 30
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 30
        End If
        If GetValueAnzahl(txtAnzahl_31.Value.Trim) > 0 Then
            myLastVisibleIndex = 31
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 31
        End If
        If GetValueAnzahl(txtAnzahl_32.Value.Trim) > 0 Then
            myLastVisibleIndex = 32
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 32
        End If
        If GetValueAnzahl(txtAnzahl_33.Value.Trim) > 0 Then
            myLastVisibleIndex = 33
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 33
        End If
        If GetValueAnzahl(txtAnzahl_34.Value.Trim) > 0 Then
            myLastVisibleIndex = 34
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 34
        End If
        If GetValueAnzahl(txtAnzahl_35.Value.Trim) > 0 Then
            myLastVisibleIndex = 35
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 35
        End If
        If GetValueAnzahl(txtAnzahl_36.Value.Trim) > 0 Then
            myLastVisibleIndex = 36
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 36
        End If
        If GetValueAnzahl(txtAnzahl_37.Value.Trim) > 0 Then
            myLastVisibleIndex = 37
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 37
        End If
        If GetValueAnzahl(txtAnzahl_38.Value.Trim) > 0 Then
            myLastVisibleIndex = 38
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 38
        End If
        If GetValueAnzahl(txtAnzahl_39.Value.Trim) > 0 Then
            myLastVisibleIndex = 39
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 39
        End If
        If GetValueAnzahl(txtAnzahl_40.Value.Trim) > 0 Then
            myLastVisibleIndex = 40
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 40
        End If

        ' The fields from here on are the wider classes, and they continue the numbering as 41 to
        ' 49. This numbering must match the cases in the loop below and in GetChartLabel, or
        ' points and labels drift apart.
        If GetValueAnzahl(txtAnzahl_40_45.Value.Trim) > 0 Then
            myLastVisibleIndex = 41
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 41
        End If
        If GetValueAnzahl(txtAnzahl_45_50.Value.Trim) > 0 Then
            myLastVisibleIndex = 42
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 42
        End If
        If GetValueAnzahl(txtAnzahl_50_55.Value.Trim) > 0 Then
            myLastVisibleIndex = 43
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 43
        End If
        If GetValueAnzahl(txtAnzahl_55_60.Value.Trim) > 0 Then
            myLastVisibleIndex = 44
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 44
        End If
        If GetValueAnzahl(txtAnzahl_60_70.Value.Trim) > 0 Then
            myLastVisibleIndex = 45
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 45
        End If
        If GetValueAnzahl(txtAnzahl_70_80.Value.Trim) > 0 Then
            myLastVisibleIndex = 46
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 46
        End If
        If GetValueAnzahl(txtAnzahl_80_90.Value.Trim) > 0 Then
            myLastVisibleIndex = 47
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 47
        End If
        If GetValueAnzahl(txtAnzahl_90_100.Value.Trim) > 0 Then
            myLastVisibleIndex = 48
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 48
        End If
        If GetValueAnzahl(txtAnzahl_100.Value.Trim) > 0 Then
            myLastVisibleIndex = 49
            If myFirstVisibleIndex = 0 Then myFirstVisibleIndex = 49
        End If


        ' Every class between the first and last non-zero one is plotted, zeros included, so gaps
        ' inside the range show as 0 instead of disappearing. With the example above, points
        ' (3,2), (4,0) and (5,4) are added. If no field is positive, the loop runs once with index
        ' 0, no case matches and the series stays empty.
        For myIndex As Integer = myFirstVisibleIndex To myLastVisibleIndex

            ' Each case reads its field again instead of reusing the first scan's result, so both
            ' passes rely on GetValueAnzahl giving the same value for the same text.
            Select Case myIndex
                Case 1
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(1, GetValueAnzahl(txtAnzahl_01.Value.Trim)))
                Case 2
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(2, GetValueAnzahl(txtAnzahl_02.Value.Trim)))
                Case 3
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(3, GetValueAnzahl(txtAnzahl_03.Value.Trim)))
                Case 4
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(4, GetValueAnzahl(txtAnzahl_04.Value.Trim)))
                Case 5
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(5, GetValueAnzahl(txtAnzahl_05.Value.Trim)))
                Case 6
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(6, GetValueAnzahl(txtAnzahl_06.Value.Trim)))
                Case 7
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(7, GetValueAnzahl(txtAnzahl_07.Value.Trim)))
                Case 8
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(8, GetValueAnzahl(txtAnzahl_08.Value.Trim)))
                Case 9
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(9, GetValueAnzahl(txtAnzahl_09.Value.Trim)))
                Case 10
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(10, GetValueAnzahl(txtAnzahl_10.Value.Trim)))
                Case 11
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(11, GetValueAnzahl(txtAnzahl_11.Value.Trim)))
                Case 12
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(12, GetValueAnzahl(txtAnzahl_12.Value.Trim)))
                Case 13
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(13, GetValueAnzahl(txtAnzahl_13.Value.Trim)))
                Case 14
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(14, GetValueAnzahl(txtAnzahl_14.Value.Trim)))
                Case 15
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(15, GetValueAnzahl(txtAnzahl_15.Value.Trim)))
                Case 16
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(16, GetValueAnzahl(txtAnzahl_16.Value.Trim)))
                Case 17
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(17, GetValueAnzahl(txtAnzahl_17.Value.Trim)))
                Case 18
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(18, GetValueAnzahl(txtAnzahl_18.Value.Trim)))
                Case 19
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(19, GetValueAnzahl(txtAnzahl_19.Value.Trim)))
                Case 20
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(20, GetValueAnzahl(txtAnzahl_20.Value.Trim)))
                Case 21
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(21, GetValueAnzahl(txtAnzahl_21.Value.Trim)))
                Case 22
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(22, GetValueAnzahl(txtAnzahl_22.Value.Trim)))
                Case 23
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(23, GetValueAnzahl(txtAnzahl_23.Value.Trim)))
                Case 24
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(24, GetValueAnzahl(txtAnzahl_24.Value.Trim)))
                Case 25
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(25, GetValueAnzahl(txtAnzahl_25.Value.Trim)))
                Case 26
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(26, GetValueAnzahl(txtAnzahl_26.Value.Trim)))
                Case 27
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(27, GetValueAnzahl(txtAnzahl_27.Value.Trim)))
                Case 28
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(28, GetValueAnzahl(txtAnzahl_28.Value.Trim)))
                Case 29
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(29, GetValueAnzahl(txtAnzahl_29.Value.Trim)))
                Case 30
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(30, GetValueAnzahl(txtAnzahl_30.Value.Trim)))
                Case 31
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(31, GetValueAnzahl(txtAnzahl_31.Value.Trim)))
                Case 32
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(32, GetValueAnzahl(txtAnzahl_32.Value.Trim)))
                Case 33
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(33, GetValueAnzahl(txtAnzahl_33.Value.Trim)))
                Case 34
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(34, GetValueAnzahl(txtAnzahl_34.Value.Trim)))
                Case 35
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(35, GetValueAnzahl(txtAnzahl_35.Value.Trim)))
                Case 36
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(36, GetValueAnzahl(txtAnzahl_36.Value.Trim)))
                Case 37
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(37, GetValueAnzahl(txtAnzahl_37.Value.Trim)))
                Case 38
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(38, GetValueAnzahl(txtAnzahl_38.Value.Trim)))
                Case 39
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(39, GetValueAnzahl(txtAnzahl_39.Value.Trim)))
                Case 40
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(40, GetValueAnzahl(txtAnzahl_40.Value.Trim)))
                Case 41
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(41, GetValueAnzahl(txtAnzahl_40_45.Value.Trim)))
                Case 42
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(42, GetValueAnzahl(txtAnzahl_45_50.Value.Trim)))
                Case 43
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(43, GetValueAnzahl(txtAnzahl_50_55.Value.Trim)))
                Case 44
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(44, GetValueAnzahl(txtAnzahl_55_60.Value.Trim)))
                Case 45
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(45, GetValueAnzahl(txtAnzahl_60_70.Value.Trim)))
                Case 46
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(46, GetValueAnzahl(txtAnzahl_70_80.Value.Trim)))
                Case 47
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(47, GetValueAnzahl(txtAnzahl_80_90.Value.Trim)))
                Case 48
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(48, GetValueAnzahl(txtAnzahl_90_100.Value.Trim)))
                Case 49
                    mySerie.Points.Add(New DevExpress.XtraCharts.SeriesPoint(49, GetValueAnzahl(txtAnzahl_100.Value.Trim)))
            End Select


        Next

        ' The points are already added in ascending order. Sorting by argument on a numerical
        ' scale also keeps that order if points are ever added out of sequence, and it places each
        ' point at its class number.
        With mySerie
            .SeriesPointsSorting = DevExpress.XtraCharts.SortingMode.Ascending
            .SeriesPointsSortingKey = DevExpress.XtraCharts.SeriesPointKey.Argument
            .ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Numerical
        End With

        ' Sets the hover text for each point from its class label plus " cm" and its count. For
        ' example, class 4 with count 0 shows "4 cm: 0", and class 41 shows "41-45 cm:" followed
        ' by its count.
        For myIndex As Integer = 0 To mySerie.Points.Count - 1
            mySerie.Points(myIndex).ToolTipHint = String.Format("{0}: {1}", GetChartLabel(CInt(mySerie.Points(myIndex).NumericalArgument)) & " cm", mySerie.Points(myIndex).Values(0))
        Next

        With ChartControl

            ' Automatic layout is turned off before the rebuild so the diagram keeps the settings
            ' made here.
            .Diagramm.AutoLayout = False

            ' Horizontal labels are drawn unrotated. Class labels such as "91-100" are produced by
            ' the label event below.
            .BeschriftungWinkel = 0

            .AchseWaagerechtTitel = "Länge (cm)"
            .AchseSenkrechtTitel = "Anzahl (n)"

            ' Neuaufbau comes last so that the series, tooltips and axis settings made above are
            ' all applied in one rebuild.
            .Neuaufbau()

        End With

    End Sub

    ''' <summary>
    ''' Turns a class number into display text. Numbers 1 to 40 return their own digits, 41 to 49
    ''' return the wider class labels, and any other number returns an empty string, so axis ticks
    ''' outside the plotted classes show no text.
    ''' </summary>
    Private Function GetChartLabel(ItemNumber As Integer) As String

        ' Only whole numbers from 1 to 40 match here, and they return their own digits, for
        ' example 17 returns "17". All other values fall through to the Select below.
        For myIndex As Integer = 1 To 40
            If ItemNumber = myIndex Then
                Return CStr(myIndex)
            End If
        Next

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
            ' This case covers 0, negative values and anything above 49, such as axis ticks
            ' outside the data.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Runs for each axis label the chart control formats. It rewrites only the labels of the
    ''' primary horizontal axis, so the class numbers used as X arguments show as length texts
    ''' there. Vertical and secondary axes keep the control's default text.
    ''' </summary>
    Private Sub ChartControl_BeschriftungFormatieren(Wert As Double, IsWaagerecht As Boolean, IsPrimaer As Boolean, ByRef Beschriftung As String) Handles ChartControl.BeschriftungFormatieren

        ' Leaving Beschriftung untouched in these early exits means the caller keeps its own text
        ' for that label.
        If Not IsPrimaer Then Exit Sub
        If Not IsWaagerecht Then Exit Sub
        ' CInt rounds the tick value to the nearest integer and breaks a tie to the even number,
        ' so a tick at 41.0 gets "41-45" and a tick at 2.5 gets "2".
        Beschriftung = GetChartLabel(CInt(Wert))

    End Sub

#End Region

    ''' <summary>
    ''' Adds the adult and juvenile counts and treats a missing value as 0. For example, 3 and
    ''' Nothing give "3", and two missing values give "0", never an empty string.
    ''' </summary>
    Private Function GetTextAnzahl(DataBaseValue_Adult As Integer?, DataBaseValue_Juvenil As Integer?) As String

        Dim myAnzahl As Integer = 0
        If DataBaseValue_Adult.HasValue Then myAnzahl += DataBaseValue_Adult.Value
        If DataBaseValue_Juvenil.HasValue Then myAnzahl += DataBaseValue_Juvenil.Value

        Return myAnzahl.ToString

    End Function

    ''' <summary>
    ''' Turns field text into a count that the chart code can compare with 0 without guarding
    ''' against bad input. Blank or non-numeric text gives 0 instead of raising an error.
    ''' </summary>
    Private Function GetValueAnzahl(sValue As String) As Integer

        ' The check runs on trimmed text, so surrounding spaces do not make a number count as
        ' invalid. Callers already trim, and trimming again here keeps the function correct for
        ' other callers.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then Return 0
        ' CInt rounds any fraction it is given and raises an OverflowException for a number
        ' outside the Integer range, if IsNumber accepts such a value.
        Return CInt(sValue.Trim)

    End Function

    ''' <summary>
    ''' Records whether the main record or its juvenile counterpart is locked, and which of the two
    ''' holds the lock. The main record is checked first, so if both are locked, _GUID_Daten_Locked
    ''' points to GUID_Daten.
    ''' </summary>
    Private Sub FillDataLocked()

        ' If the stored lock already belongs to one of the two records, the method returns early,
        ' and _IsLocked and the stored lock GUID stay as they were without querying the lock list
        ' again.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten_Locked, GUID_Daten) Then Exit Sub
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten_Locked, GUID_Daten_Juvenil) Then Exit Sub

        ' The flag is reset only after the early exits, so it reflects a fresh lookup.
        ' _GUID_Daten_Locked is not cleared here and keeps its previous value when neither record
        ' is locked.
        _IsLocked = False

        ' The lock list is asked about each record separately, and the first locked record found
        ' becomes the one stored.
        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then
            _IsLocked = True
            _GUID_Daten_Locked = GUID_Daten
        Else
            ' The juvenile record is checked only when the main record is not locked.
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten_Juvenil) Then
                _IsLocked = True
                _GUID_Daten_Locked = GUID_Daten_Juvenil
            Else

            End If
        End If

    End Sub

End Class
End Namespace
