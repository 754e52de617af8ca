' Splits the counts in the form's txtAnzahl_ controls into two totals, using a limit read from
' txtGrenzlaenge. Each control whose value is numeric is added in full to either gesamtJuvenil or
' gesamtAdult. Which one depends on whether the limit is strictly greater than a fixed threshold
' tied to that control. Single-value controls txtAnzahl_01 to txtAnzahl_40 use their own suffix as
' the threshold, while the range controls from txtAnzahl_40_45 to txtAnzahl_100 use their lower
' bound plus one. The combined sum goes to txtAnzahlGesamt, the pair is shown as text in
' txtAnzahlGesamtAdultJuvenil, and both parts are kept in _Anzahl_Adult and _Anzahl_Juvenil.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.Data.Browsing

Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Reads only form controls and writes only the two output controls and the two fields, so
    ''' calling it again after any input has changed replaces the earlier results instead of adding
    ''' to them.
    ''' </summary>
    Private Sub RefreshAnzahlGesamt()

        ' Both accumulators start at zero on every call, so a form where no count control holds a
        ' number yields 0 for each part and 0 overall.
        Dim gesamtAdult As Integer = 0
        Dim gesamtJuvenil As Integer = 0
        ' Stays 0 unless txtGrenzlaenge holds a number. With 0 or 1 no threshold test below can
        ' succeed, because every threshold is at least 1, so every count lands in gesamtAdult.
        Dim grezlaenge_maximal As Integer = 0
        ' CInt turns the limit into a whole number before any comparison. If Value is a fractional
        ' number it is rounded to the nearest integer, with halves going to the even neighbour, so
        ' 10.5 becomes 10 and 11.5 becomes 12, which moves the split point by one control.
        If clsGlobalFunctions.IsNumber(txtGrenzlaenge.Value) Then
            grezlaenge_maximal = CInt(txtGrenzlaenge.Value)
        End If

        ' Every block follows this pattern. A control whose value is not numeric is skipped and
        ' adds to neither part. Otherwise its whole count goes to gesamtJuvenil when
        ' grezlaenge_maximal is strictly greater than the control's threshold (here 1) and to
        ' gesamtAdult when it is not, so no control is ever split between the two.
        If clsGlobalFunctions.IsNumber(txtAnzahl_01.Value) Then
            If grezlaenge_maximal > 1 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_01.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_01.Value)
            End If
        End If
        ' Threshold 2. With a limit of 2, txtAnzahl_01 goes to gesamtJuvenil (2 > 1), but this
        ' control goes to gesamtAdult because 2 > 2 is false.
        If clsGlobalFunctions.IsNumber(txtAnzahl_02.Value) Then
            If grezlaenge_maximal > 2 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_02.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_02.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_03.Value) Then
            If grezlaenge_maximal > 3 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_03.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_03.Value)
            End If
        End If
        ' For the single-value controls the threshold equals the suffix. A limit L between 2 and
        ' 41 therefore places controls 01 through L−1 in gesamtJuvenil and the remaining
        ' single-value controls in gesamtAdult.
        If clsGlobalFunctions.IsNumber(txtAnzahl_04.Value) Then
            If grezlaenge_maximal > 4 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_04.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_04.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_05.Value) Then
            If grezlaenge_maximal > 5 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_05.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_05.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_06.Value) Then
            If grezlaenge_maximal > 6 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_06.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_06.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_07.Value) Then
            If grezlaenge_maximal > 7 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_07.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_07.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_08.Value) Then
            If grezlaenge_maximal > 8 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_08.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_08.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_09.Value) Then
            If grezlaenge_maximal > 9 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_09.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_09.Value)
            End If
        End If
        ' Worked example for a limit of 10. Controls 01 to 09 pass the test (10 > 9) and are
        ' summed into gesamtJuvenil. This control and every later one fail it (10 > 10 is false)
        ' and go to gesamtAdult, so the control whose suffix equals the limit is counted on the
        ' adult side.
        If clsGlobalFunctions.IsNumber(txtAnzahl_10.Value) Then
            If grezlaenge_maximal > 10 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_10.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_10.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_11.Value) Then
            If grezlaenge_maximal > 11 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_11.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_11.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_12.Value) Then
            If grezlaenge_maximal > 12 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_12.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_12.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_13.Value) Then
            If grezlaenge_maximal > 13 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_13.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_13.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_14.Value) Then
            If grezlaenge_maximal > 14 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_14.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_14.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_15.Value) Then
            If grezlaenge_maximal > 15 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_15.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_15.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_16.Value) Then
            If grezlaenge_maximal > 16 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_16.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_16.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_17.Value) Then
            If grezlaenge_maximal > 17 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_17.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_17.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_18.Value) Then
            If grezlaenge_maximal > 18 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_18.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_18.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_19.Value) Then
            If grezlaenge_maximal > 19 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_19.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_19.Value)
            End If
        End If
        ' The comparison is strict, so txtAnzahl_20 moves into gesamtJuvenil only for limits of 21
        ' or more.
        If clsGlobalFunctions.IsNumber(txtAnzahl_20.Value) Then
            If grezlaenge_maximal > 20 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_20.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_20.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_21.Value) Then
            If grezlaenge_maximal > 21 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_21.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_21.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_22.Value) Then
            If grezlaenge_maximal > 22 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_22.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_22.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_23.Value) Then
            If grezlaenge_maximal > 23 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_23.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_23.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_24.Value) Then
            If grezlaenge_maximal > 24 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_24.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_24.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_25.Value) Then
            If grezlaenge_maximal > 25 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_25.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_25.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_26.Value) Then
            If grezlaenge_maximal > 26 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_26.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_26.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_27.Value) Then
            If grezlaenge_maximal > 27 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_27.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_27.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_28.Value) Then
            If grezlaenge_maximal > 28 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_28.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_28.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_29.Value) Then
            If grezlaenge_maximal > 29 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_29.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_29.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_30.Value) Then
            If grezlaenge_maximal > 30 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_30.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_30.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_31.Value) Then
            If grezlaenge_maximal > 31 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_31.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_31.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_32.Value) Then
            If grezlaenge_maximal > 32 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_32.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_32.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_33.Value) Then
            If grezlaenge_maximal > 33 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_33.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_33.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_34.Value) Then
            If grezlaenge_maximal > 34 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_34.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_34.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_35.Value) Then
            If grezlaenge_maximal > 35 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_35.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_35.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_36.Value) Then
            If grezlaenge_maximal > 36 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_36.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_36.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_37.Value) Then
            If grezlaenge_maximal > 37 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_37.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_37.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_38.Value) Then
            If grezlaenge_maximal > 38 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_38.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_38.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_39.Value) Then
            If grezlaenge_maximal > 39 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_39.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_39.Value)
            End If
        End If
        ' Last single-value control. With threshold 40, only a limit of 41 or more moves it to
        ' gesamtJuvenil.
        If clsGlobalFunctions.IsNumber(txtAnzahl_40.Value) Then
            If grezlaenge_maximal > 40 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_40.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_40.Value)
            End If
        End If
        ' From here on the controls cover ranges, and the threshold is the lower bound plus one
        ' rather than the bound itself. Example: with a limit of 45, txtAnzahl_40_45 goes to
        ' gesamtJuvenil (45 > 41) while txtAnzahl_45_50 goes to gesamtAdult (45 > 46 is false). A
        ' limit of 42 gives the same result for these two.
        If clsGlobalFunctions.IsNumber(txtAnzahl_40_45.Value) Then
            If grezlaenge_maximal > 41 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_40_45.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_40_45.Value)
            End If
        End If
        ' Threshold 46. Limits from 42 to 46 already move the previous range to gesamtJuvenil but
        ' leave this one with gesamtAdult; only 47 and above move it.
        If clsGlobalFunctions.IsNumber(txtAnzahl_45_50.Value) Then
            If grezlaenge_maximal > 46 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_45_50.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_45_50.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_50_55.Value) Then
            If grezlaenge_maximal > 51 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_50_55.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_50_55.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_55_60.Value) Then
            If grezlaenge_maximal > 56 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_55_60.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_55_60.Value)
            End If
        End If
        ' The range width grows from five to ten here, but the threshold keeps the
        ' lower-bound-plus-one pattern: 61 for this control, then 71, 81 and 91 for the next
        ' three.
        If clsGlobalFunctions.IsNumber(txtAnzahl_60_70.Value) Then
            If grezlaenge_maximal > 61 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_60_70.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_60_70.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_70_80.Value) Then
            If grezlaenge_maximal > 71 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_70_80.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_70_80.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_80_90.Value) Then
            If grezlaenge_maximal > 81 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_80_90.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_80_90.Value)
            End If
        End If
        If clsGlobalFunctions.IsNumber(txtAnzahl_90_100.Value) Then
            If grezlaenge_maximal > 91 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_90_100.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_90_100.Value)
            End If
        End If
        ' Threshold 101. This last control moves to gesamtJuvenil only when the limit is at least
        ' 102; with a limit of 101 or below it stays with gesamtAdult.
        If clsGlobalFunctions.IsNumber(txtAnzahl_100.Value) Then
            If grezlaenge_maximal > 101 Then
                gesamtJuvenil = gesamtJuvenil + CInt(txtAnzahl_100.Value)
            Else
                gesamtAdult = gesamtAdult + CInt(txtAnzahl_100.Value)
            End If
        End If

        ' Each numeric control was added to exactly one of the two parts, so this total equals the
        ' plain sum of all numeric count controls whatever the limit. Visual Basic checks integer
        ' arithmetic by default, so a sum or a CInt conversion beyond the Integer range raises an
        ' OverflowException.
        txtAnzahlGesamt.Value = gesamtAdult + gesamtJuvenil


        ' The text shows the adult part first and then the juvenile part, separated by a spaced
        ' slash. For example, 12 in gesamtAdult and 5 in gesamtJuvenil give "12 / 5", while
        ' txtAnzahlGesamt above receives 17.
        txtAnzahlGesamtAdultJuvenil.Value = gesamtAdult.ToString & " / " & gesamtJuvenil.ToString
        ' The two parts are kept in the form's fields as well as displayed. Each call that gets
        ' this far overwrites both fields, so they hold the latest split rather than a running
        ' total.
        _Anzahl_Adult = gesamtAdult
        _Anzahl_Juvenil = gesamtJuvenil
    End Sub

End Class
