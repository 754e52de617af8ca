' Sums the counts entered in the txtAnzahl_ boxes into an adult total and a juvenile total, split
' by the threshold read from txtGrenzlaenge. Each box has a fixed compared number: the forty
' single boxes use their own number 1 to 40, and the range boxes from txtAnzahl_40_45 on use their
' lower bound plus one. A box whose compared number is at least the threshold adds to the adult
' total; every other box adds to the juvenile total. Both sums are shown on the form and also kept
' in the fields _Anzahl_Adult and _Anzahl_Juvenil.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Namespace DevEx

Partial Public Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Recomputes both totals from zero on every call, so it can be run again after any box changes
    ''' without earlier results building up. Boxes that IsNumber does not accept are skipped and add
    ''' to neither total.
    ''' </summary>
    Private Sub RefreshAnzahlGesamt()
        Dim intAnzahl_Juv As Integer = 0
        Dim intAnzahl_Adult As Integer = 0
        ' The threshold stays 0 when txtGrenzlaenge holds no number. Every compared number is at
        ' least 1, so every counted box then goes to the adult total. A threshold of 0 or less has
        ' the same effect.
        Dim intGrenz As Integer = 0


        ' The value is converted to Integer on assignment, so a fractional threshold is rounded to
        ' a whole number before any comparison.
        If IsNumber(txtGrenzlaenge.Value) Then intGrenz = txtGrenzlaenge.Value
        '########  Adult/Juvenil  #############
        If IsNumber(txtAnzahl_01.Value) Then
            ' The box goes to the adult total when the threshold is less than or equal to the
            ' box's compared number, here 1. Worked example with threshold 3 and boxes 01 = 2, 02
            ' = 1, 03 = 4: box 01 gives 3 <= 1 false, so juvenile is 2. Box 02 gives 3 <= 2 false,
            ' so juvenile is 3. Box 03 gives 3 <= 3 true, so adult is 4. All later boxes are adult
            ' as well.
            If intGrenz <= 1 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_01.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_01.Value
        End If
        If IsNumber(txtAnzahl_02.Value) Then
            If intGrenz <= 2 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_02.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_02.Value
        End If
        If IsNumber(txtAnzahl_03.Value) Then
            If intGrenz <= 3 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_03.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_03.Value
        End If
        If IsNumber(txtAnzahl_04.Value) Then
            If intGrenz <= 4 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_04.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_04.Value
        End If
        If IsNumber(txtAnzahl_05.Value) Then
            If intGrenz <= 5 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_05.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_05.Value
        End If
        If IsNumber(txtAnzahl_06.Value) Then
            If intGrenz <= 6 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_06.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_06.Value
        End If
        If IsNumber(txtAnzahl_07.Value) Then
            If intGrenz <= 7 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_07.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_07.Value
        End If
        If IsNumber(txtAnzahl_08.Value) Then
            If intGrenz <= 8 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_08.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_08.Value
        End If
        If IsNumber(txtAnzahl_09.Value) Then
            If intGrenz <= 9 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_09.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_09.Value
        End If
        If IsNumber(txtAnzahl_10.Value) Then
            If intGrenz <= 10 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_10.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_10.Value
        End If
        '########  Adult/Juvenil  #############
        If IsNumber(txtAnzahl_11.Value) Then
            ' Boxes 11 to 40 keep the same pattern. When a box is added or renumbered, its
            ' compared number must match its position, or the adult/juvenile boundary shifts for
            ' that box.
            If intGrenz <= 11 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_11.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_11.Value
        End If
        If IsNumber(txtAnzahl_12.Value) Then
            If intGrenz <= 12 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_12.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_12.Value
        End If
        If IsNumber(txtAnzahl_13.Value) Then
            If intGrenz <= 13 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_13.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_13.Value
        End If
        If IsNumber(txtAnzahl_14.Value) Then
            If intGrenz <= 14 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_14.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_14.Value
        End If
        If IsNumber(txtAnzahl_15.Value) Then
            If intGrenz <= 15 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_15.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_15.Value
        End If
        If IsNumber(txtAnzahl_16.Value) Then
            If intGrenz <= 16 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_16.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_16.Value
        End If
        If IsNumber(txtAnzahl_17.Value) Then
            If intGrenz <= 17 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_17.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_17.Value
        End If
        If IsNumber(txtAnzahl_18.Value) Then
            If intGrenz <= 18 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_18.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_18.Value
        End If
        If IsNumber(txtAnzahl_19.Value) Then
            If intGrenz <= 19 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_19.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_19.Value
        End If
        If IsNumber(txtAnzahl_20.Value) Then
            If intGrenz <= 20 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_20.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_20.Value
        End If
        '########  Adult/Juvenil  #############
        If IsNumber(txtAnzahl_21.Value) Then
            If intGrenz <= 21 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_21.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_21.Value
        End If
        If IsNumber(txtAnzahl_22.Value) Then
            If intGrenz <= 22 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_22.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_22.Value
        End If
        If IsNumber(txtAnzahl_23.Value) Then
            If intGrenz <= 23 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_23.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_23.Value
        End If
        If IsNumber(txtAnzahl_24.Value) Then
            If intGrenz <= 24 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_24.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_24.Value
        End If
        If IsNumber(txtAnzahl_25.Value) Then
            If intGrenz <= 25 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_25.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_25.Value
        End If
        If IsNumber(txtAnzahl_26.Value) Then
            If intGrenz <= 26 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_26.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_26.Value
        End If
        If IsNumber(txtAnzahl_27.Value) Then
            If intGrenz <= 27 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_27.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_27.Value
        End If
        If IsNumber(txtAnzahl_28.Value) Then
            If intGrenz <= 28 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_28.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_28.Value
        End If
        If IsNumber(txtAnzahl_29.Value) Then
            If intGrenz <= 29 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_29.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_29.Value
        End If
        If IsNumber(txtAnzahl_30.Value) Then
            If intGrenz <= 30 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_30.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_30.Value
        End If
        '########  Adult/Juvenil  #############
        If IsNumber(txtAnzahl_31.Value) Then
            If intGrenz <= 31 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_31.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_31.Value
        End If
        If IsNumber(txtAnzahl_32.Value) Then
            If intGrenz <= 32 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_32.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_32.Value
        End If
        If IsNumber(txtAnzahl_33.Value) Then
            If intGrenz <= 33 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_33.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_33.Value
        End If
        If IsNumber(txtAnzahl_34.Value) Then
            If intGrenz <= 34 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_34.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_34.Value
        End If
        If IsNumber(txtAnzahl_35.Value) Then
            If intGrenz <= 35 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_35.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_35.Value
        End If
        If IsNumber(txtAnzahl_36.Value) Then
            If intGrenz <= 36 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_36.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_36.Value
        End If
        If IsNumber(txtAnzahl_37.Value) Then
            If intGrenz <= 37 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_37.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_37.Value
        End If
        If IsNumber(txtAnzahl_38.Value) Then
            If intGrenz <= 38 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_38.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_38.Value
        End If
        If IsNumber(txtAnzahl_39.Value) Then
            If intGrenz <= 39 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_39.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_39.Value
        End If
        If IsNumber(txtAnzahl_40.Value) Then
            If intGrenz <= 40 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_40.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_40.Value
        End If
        '########  Adult/Juvenil  #############
        If IsNumber(txtAnzahl_40_45.Value) Then
            ' From here on each range box is compared with its lower bound plus one, not with a
            ' per-unit number. With a threshold of 41 the whole txtAnzahl_40_45 count is adult;
            ' with 42 to 46 it is juvenile, and with 43 the next box, txtAnzahl_45_50, is still
            ' adult. Each range box falls wholly on one side of the threshold.
            If intGrenz <= 41 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_40_45.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_40_45.Value
        End If
        If IsNumber(txtAnzahl_45_50.Value) Then
            ' Between the range boxes the compared numbers step by five up to 56 and by ten from
            ' 61 on. Thresholds in those gaps, such as 48, move only the boxes whose compared
            ' number they pass, here txtAnzahl_45_50 to juvenile.
            If intGrenz <= 46 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_45_50.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_45_50.Value
        End If
        If IsNumber(txtAnzahl_50_55.Value) Then
            If intGrenz <= 51 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_50_55.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_50_55.Value
        End If
        If IsNumber(txtAnzahl_55_60.Value) Then
            If intGrenz <= 56 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_55_60.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_55_60.Value
        End If
        If IsNumber(txtAnzahl_60_70.Value) Then
            If intGrenz <= 61 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_60_70.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_60_70.Value
        End If
        If IsNumber(txtAnzahl_70_80.Value) Then
            If intGrenz <= 71 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_70_80.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_70_80.Value
        End If
        If IsNumber(txtAnzahl_80_90.Value) Then
            If intGrenz <= 81 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_80_90.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_80_90.Value
        End If
        If IsNumber(txtAnzahl_90_100.Value) Then
            If intGrenz <= 91 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_90_100.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_90_100.Value
        End If
        If IsNumber(txtAnzahl_100.Value) Then
            ' The last compared number is 101. A threshold above 101 therefore puts every counted
            ' box, including txtAnzahl_100, into the juvenile total.
            If intGrenz <= 101 Then intAnzahl_Adult = intAnzahl_Adult + txtAnzahl_100.Value Else intAnzahl_Juv = intAnzahl_Juv + txtAnzahl_100.Value
        End If

        ' The grand total is the sum of all numeric boxes and does not depend on the threshold;
        ' only the split between the two parts changes.
        txtAnzahlGesamt.Value = (intAnzahl_Adult + intAnzahl_Juv)
        ' The split is shown as text with the adult count first, for example 7 adult and 3
        ' juvenile give "7 / 3".
        txtAnzahlGesamtAdultJuvenil.Value = intAnzahl_Adult.ToString & " / " & intAnzahl_Juv.ToString
        ' Both fields are overwritten on every call, so they always hold the split from the latest
        ' recomputation rather than an accumulated value.
        _Anzahl_Adult = intAnzahl_Adult
        _Anzahl_Juvenil = intAnzahl_Juv
    End Sub

End Class
End Namespace
