' Computes one status text for a data row by branching first on the row's data type and then on
' whether a list of required IDs is given. With no required IDs, the row is "OK" when its own
' ID_KBS appears in IDs_KBS_Filled. With required IDs, it is "OK" when any filled ID appears in
' the required list. Rows not settled that way go through ordered checks on value, remark, rating
' and expert rating, and the first failing check returns a German message. An empty string comes
' back when no check applies, which is distinct from "OK".
Option Explicit On
Option Strict Off

Partial Public Class clsFunctions


#Region "FFH_Daten"

    ''' <summary>
    ''' Precondition: oIDs_Required must not be Nothing, because every branch reads its Count.
    ''' IDs_KBS_Filled may be Nothing and is then treated as holding no filled IDs. Wert, Bemerkung
    ''' and Gutachterlich_Begruendung are trimmed on several paths, so they need a value there.
    ''' Plain comparisons such as Wert = "" are VB string comparisons that treat Nothing like an
    ''' empty string. Bewertung 0 is read as no rating chosen.
    ''' </summary>
    Private Function GetFFHRowStatusMsgInt(IDs_KBS_Filled As List(Of Integer), oIDs_Required As List(Of Integer), ID_KBS As Integer, ID_DataType As clsEnums.eFFHDataType, Wert As String, Bemerkung As String, Bewertung As Integer, Bewertung_Gutachterlich As Integer, Gutachterlich_Begruendung As String, Flag_Begruendung As Boolean) As String

        ' Inside each data type the checks are ordered and the first match returns, so reordering
        ' them changes which message a row with several gaps reports.
        Select Case ID_DataType
            ' The twelve DT_Zusatzinfo variants share one rule set that looks only at the fill
            ' state; value, remark and both ratings are never read here.
            Case clsEnums.eFFHDataType.DT_Zusatzinfo, clsEnums.eFFHDataType.DT_Zusatzinfo_UG, clsEnums.eFFHDataType.DT_Zusatzinfo_TG, clsEnums.eFFHDataType.DT_Zusatzinfo_Integer, clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_UG, clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_TG, clsEnums.eFFHDataType.DT_Zusatzinfo_Double, clsEnums.eFFHDataType.DT_Zusatzinfo_Double_UG, clsEnums.eFFHDataType.DT_Zusatzinfo_Double_TG, clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent, clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_UG, clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_TG
                ' Count 0 checks the row against its own ID_KBS. Any other count matches the
                ' filled IDs against the required list and switches to the "(Pflichtangabe)"
                ' messages.
                Select Case oIDs_Required.Count

                    ' A row whose ID is not in the filled list has no further check here and falls
                    ' through to the empty-string return, so an optional DT_Zusatzinfo row is
                    ' never reported as missing.
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If
                        End If

                    ' One overlap is enough: with required {7, 9} and filled {3, 9} the loop
                    ' returns "OK" on 9, while filled {3, 4} or Nothing reaches the mandatory
                    ' message. ID_KBS plays no role on this path.
                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    Return "OK"
                                End If
                            Next
                        End If

                        ' Reached both when IDs_KBS_Filled is Nothing and when none of its IDs is
                        ' in the required list.
                        Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                End Select

            ' DT_Auswahl adds rating rules gated by Flag_Begruendung, followed by the
            ' expert-rating rule.
            Case clsEnums.eFFHDataType.DT_Auswahl

                Select Case oIDs_Required.Count

                    ' A filled ID returns "OK" before any rating check, so neither the remark
                    ' rules nor the expert-rating rule run for filled rows here.
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If
                        End If

                        ' Flag_Begruendung switches on rules that tie the rating to the value and
                        ' remark text; without it the optional path goes straight to the expert
                        ' check.
                        If Flag_Begruendung Then
                            ' Rating 1 needs no text and returns "OK" at once, which also skips
                            ' the expert-rating check below even when Bewertung_Gutachterlich
                            ' differs.
                            If Bewertung = 1 Then
                                Return "OK"
                            End If

                            ' Text in the value or remark without a rating is reported as a
                            ' missing rating. Rating 0 with both texts empty passes on to the
                            ' expert check, because this path is not mandatory.
                            If Bewertung = 0 AndAlso (Wert.Trim <> "" OrElse Bemerkung.Trim <> "") Then
                                Return "Bewertung bisher nicht ausgewählt"
                            End If

                            ' Ratings above 1 need an explanation in either the value or the
                            ' remark. For example, Bewertung 3 with Wert "  " and Bemerkung ""
                            ' trims to two empty strings and returns the missing-remark message.
                            If Bewertung > 1 AndAlso Wert.Trim = "" AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt"
                            End If
                        End If

                        ' Fires only when an expert rating is set, differs from the normal rating
                        ' and has no justification. Bewertung 2 with Bewertung_Gutachterlich 3 and
                        ' a justification of only spaces returns this message;
                        ' Bewertung_Gutachterlich 2 or 0 does not.
                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                    ' The mandatory variant repeats the rating rules with "(Pflichtangabe)"
                    ' messages and, unlike the optional path, also reports a row where rating and
                    ' text are all empty.
                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    Return "OK"
                                End If
                            Next
                        End If

                        ' With Bewertung 0, exactly one of the two zero checks below applies,
                        ' since together they cover every combination of value and remark. A
                        ' rating above 1 that has some text passes on to the expert check.
                        If Flag_Begruendung Then
                            If Bewertung = 1 Then
                                Return "OK"
                            End If

                            If Bewertung > 1 AndAlso Wert.Trim = "" AndAlso Bemerkung.Trim = "" Then
                                Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Bewertung = 0 AndAlso (Wert.Trim <> "" OrElse Bemerkung.Trim <> "") Then
                                Return "Bewertung bisher nicht ausgewählt (Pflichtangabe)"
                            End If

                            If Bewertung = 0 AndAlso Wert.Trim = "" AndAlso Bemerkung.Trim = "" Then
                                Return "Bewertung und Wert bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        Else
                            ' Without Flag_Begruendung only a chosen rating is demanded; value and
                            ' remark text are not inspected at all.
                            If Bewertung = 0 Then
                                Return "Bewertung bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        End If

                        ' Reached by mandatory rows that are not in the filled list but passed the
                        ' rules above, such as Bewertung 2 with some text under Flag_Begruendung.
                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If
                End Select

            ' The numeric types with a rating share rules that combine the value, the rating and
            ' the remark.
            Case clsEnums.eFFHDataType.DT_Integer, clsEnums.eFFHDataType.DT_Double, clsEnums.eFFHDataType.DT_Prozent

                Select Case oIDs_Required.Count
                    ' As in the other optional paths, a row found in the filled list returns "OK"
                    ' before the remark and expert checks run.
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If

                        End If

                        If Flag_Begruendung Then
                            ' Wert is compared here without Trim, so a value of only spaces counts
                            ' as entered, while the remark is trimmed. Wert "12", Bewertung 2 and
                            ' Bemerkung "" give the missing-remark message.
                            If Wert <> "" AndAlso Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt"
                            End If

                            ' A remark is accepted only together with both a value and a rating:
                            ' Wert "" with Bemerkung "x" returns this message. A row with neither
                            ' remark nor value is not reported on this optional path.
                            If (Wert = "" OrElse Bewertung = 0) AndAlso Bemerkung.Trim <> "" Then
                                Return "Wert oder Bewertung bisher nicht ausgefüllt"
                            End If
                        End If

                        ' Runs whether or not Flag_Begruendung is set, so an unjustified,
                        ' differing expert rating is reported even when no remark rule applies.
                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                    ' Unlike the mandatory DT_Zusatzinfo and DT_Auswahl paths, a matched required
                    ' ID does not end the checks outright: the expert-rating rule is still applied
                    ' before "OK" is returned.
                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                                        Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                                    End If

                                    Return "OK"
                                End If
                            Next
                        End If

                        ' With non-negative ratings, only a row that has a value, a rating above 0
                        ' and a remark gets past these three checks to the expert rule.
                        If Flag_Begruendung Then
                            If Wert <> "" AndAlso Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If (Wert = "" OrElse Bewertung = 0) AndAlso Bemerkung.Trim <> "" Then
                                Return "Wert oder Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If (Wert = "" OrElse Bewertung = 0) AndAlso Bemerkung.Trim = "" Then
                                Return "Wert oder Bewertung und Bemerkung bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        Else
                            ' Without Flag_Begruendung the remark is ignored, and a value plus a
                            ' non-zero rating is enough.
                            If Wert = "" OrElse Bewertung = 0 Then
                                Return "Wert oder Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                End Select

            ' DT_Text pairs the value with the rating and reads neither Flag_Begruendung nor
            ' Bemerkung.
            Case clsEnums.eFFHDataType.DT_Text

                Select Case oIDs_Required.Count
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If

                        End If

                        ' Here Wert is trimmed, unlike in the numeric types, so a value of only
                        ' spaces together with a rating counts as missing.
                        If Bewertung > 0 AndAlso Wert.Trim = "" Then
                            Return "Wert bisher nicht ausgefüllt"
                        End If

                        If Bewertung = 0 AndAlso Wert.Trim <> "" Then
                            Return "Bewertung bisher nicht ausgewählt"
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                    ' As for the numeric types, a matched required ID still runs the expert-rating
                    ' rule before "OK" is returned.
                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                                        Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                                    End If

                                    Return "OK"
                                End If
                            Next
                        End If

                        If Bewertung > 0 AndAlso Wert.Trim = "" Then
                            Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                        End If

                        If Bewertung = 0 AndAlso Wert.Trim <> "" Then
                            Return "Bewertung bisher nicht ausgewählt (Pflichtangabe)"
                        End If

                        ' With non-negative ratings, these three checks leave only rows with a
                        ' non-blank value and a rating above 0 for the expert check.
                        If Bewertung = 0 AndAlso Wert.Trim = "" Then
                            Return "Wert und Bewertung bisher nicht ausgewählt (Pflichtangabe)"
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If


                End Select

            ' The types without a rating check only the value against the remark and do not apply
            ' the expert-rating rule on either path.
            Case clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung

                Select Case oIDs_Required.Count
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If

                        End If

                        ' Under Flag_Begruendung the value and the remark must come together. Wert
                        ' "4.5" with an empty remark asks for the remark, and a remark without a
                        ' value asks for the value. Both empty passes on this optional path.
                        If Flag_Begruendung Then
                            If Wert <> "" AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt"
                            End If

                            If Wert = "" AndAlso Bemerkung.Trim <> "" Then
                                Return "Wert bisher nicht ausgefüllt"
                            End If
                        End If


                    ' On the mandatory path with Flag_Begruendung, both value and remark are
                    ' demanded; without the flag only the value is.
                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    Return "OK"
                                End If
                            Next
                        End If

                        If Flag_Begruendung Then
                            If Wert <> "" AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Wert = "" AndAlso Bemerkung.Trim <> "" Then
                                Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Wert = "" AndAlso Bemerkung.Trim = "" Then
                                Return "Wert und Bemerkung bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        Else
                            ' Wert is not trimmed here, so a value of only spaces satisfies this
                            ' check.
                            If Wert = "" Then
                                Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                            End If
                        End If

                End Select

            ' DT_Integer_ohne_Bewertung applies the same rules and messages as the Double and
            ' Prozent variants above, in its own case.
            Case clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung

                Select Case oIDs_Required.Count
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If

                        End If

                        If Flag_Begruendung Then
                            If Wert <> "" AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt"
                            End If

                            If Wert = "" AndAlso Bemerkung.Trim <> "" Then
                                Return "Wert bisher nicht ausgefüllt"
                            End If
                        End If


                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    Return "OK"
                                End If
                            Next
                        End If

                        If Flag_Begruendung Then
                            If Wert <> "" AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Wert = "" AndAlso Bemerkung.Trim <> "" Then
                                Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Wert = "" AndAlso Bemerkung.Trim = "" Then
                                Return "Wert und Bemerkung bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        Else
                            If Wert = "" Then
                                Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                            End If
                        End If

                End Select

            ' DT_Text_ohne_Bewertung has no rating or remark rules. Its optional path only reports
            ' "OK" for a filled row and otherwise falls through to the empty string.
            Case clsEnums.eFFHDataType.DT_Text_ohne_Bewertung

                Select Case oIDs_Required.Count
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If
                        End If

                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    Return "OK"
                                End If
                            Next
                        End If

                        ' Wert = "" is also true for Nothing, and the check does not trim, so any
                        ' non-empty value, spaces included, leaves the row unreported and ends in
                        ' "".
                        If Wert = "" Then Return "Wert bisher nicht ausgefüllt (Pflichtangabe)"
                End Select

            ' The Wert_Optional types never look at the value and pair the rating with the remark
            ' instead.
            Case clsEnums.eFFHDataType.DT_Double_Wert_Optional, clsEnums.eFFHDataType.DT_Prozent_Wert_Optional

                Select Case oIDs_Required.Count
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If

                        End If

                        ' Under Flag_Begruendung any chosen rating needs a remark, and a remark
                        ' needs a rating. Bewertung 1 with Bemerkung "" returns the missing-remark
                        ' message, unlike DT_Auswahl, where rating 1 is accepted without text.
                        If Flag_Begruendung Then
                            If Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim <> "" Then
                                Return "Bewertung bisher nicht ausgefüllt"
                            End If
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                    ' Matched required IDs again pass through the expert-rating rule before "OK"
                    ' is returned.
                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                                        Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                                    End If

                                    Return "OK"
                                End If
                            Next
                        End If

                        If Flag_Begruendung Then
                            If Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim <> "" Then
                                Return "Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            ' With non-negative ratings, these three checks leave only rows that
                            ' have both a rating above 0 and a remark.
                            If Bewertung = 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bewertung und Bemerkung bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        Else
                            ' Without Flag_Begruendung only the rating is demanded, and the remark
                            ' is ignored.
                            If Bewertung = 0 Then
                                Return "Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                End Select

            ' DT_Integer_Wert_Optional repeats the Double and Prozent Wert_Optional rules in its
            ' own case, with identical messages.
            Case clsEnums.eFFHDataType.DT_Integer_Wert_Optional

                Select Case oIDs_Required.Count
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If
                        End If

                        If Flag_Begruendung Then
                            If Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim <> "" Then
                                Return "Bewertung bisher nicht ausgefüllt"
                            End If
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                                        Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                                    End If

                                    Return "OK"
                                End If

                            Next
                        End If

                        If Flag_Begruendung Then
                            If Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim <> "" Then
                                Return "Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bewertung und Bemerkung bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        Else
                            If Bewertung = 0 Then
                                Return "Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                End Select

            ' DT_Text_Wert_Optional follows the same rating-and-remark rules; the text value
            ' itself is never checked.
            Case clsEnums.eFFHDataType.DT_Text_Wert_Optional

                Select Case oIDs_Required.Count
                    Case 0
                        If IDs_KBS_Filled IsNot Nothing Then
                            If IDs_KBS_Filled.Contains(ID_KBS) Then
                                Return "OK"
                            End If

                        End If

                        If Flag_Begruendung Then
                            If Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim <> "" Then
                                Return "Bewertung bisher nicht ausgefüllt"
                            End If
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If

                    Case Else
                        If IDs_KBS_Filled IsNot Nothing Then
                            For Each out_ID As Integer In IDs_KBS_Filled
                                If oIDs_Required.Contains(out_ID) Then
                                    If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                                        Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                                    End If

                                    Return "OK"
                                End If
                            Next
                        End If

                        If Flag_Begruendung Then
                            If Bewertung > 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bemerkung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim <> "" Then
                                Return "Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If

                            If Bewertung = 0 AndAlso Bemerkung.Trim = "" Then
                                Return "Bewertung und Bemerkung bisher nicht ausgewählt (Pflichtangabe)"
                            End If
                        Else
                            If Bewertung = 0 Then
                                Return "Bewertung bisher nicht ausgefüllt (Pflichtangabe)"
                            End If
                        End If

                        If Bewertung_Gutachterlich > 0 AndAlso Bewertung_Gutachterlich <> Bewertung AndAlso Gutachterlich_Begruendung.Trim = "" Then
                            Return "Bisher keine Begründung für gutachterliche Bewertung ausgefüllt"
                        End If
                End Select

        End Select

        ' Reached for data types not listed above and for every path where no rule fired. Examples
        ' are an optional DT_Zusatzinfo row whose ID is not filled, or a mandatory
        ' DT_Text_ohne_Bewertung row that has a value. An empty result therefore means nothing to
        ' report rather than "OK".
        Return ""


    End Function


#End Region

End Class
