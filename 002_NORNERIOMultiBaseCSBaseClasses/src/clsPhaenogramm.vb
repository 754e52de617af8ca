''' <summary>
''' Builds a yearly bar chart image with one row per named item and 36 columns for the year, three
''' per month. Callers add entries with AddData, each giving a row caption, a start slot code, an
''' end slot code and whether it is prime or secondary time, and then call DrawPhaenogramm to get a
''' Bitmap. The drawing step visits every row and slot and asks GetDrawingMode how to fill it.
''' GetDrawingMode merges all entries for that row, then uses GetMonatsCodePrev and
''' GetMonatsCodeNext on the code table built in the constructor to join bars that touch across
''' neighbouring slots. ClearData empties the entries so the object can be filled again.
''' </summary>
Public Class clsPhaenogramm
	''' <summary>
	''' Entries in the order they were added. One caption may have several entries, and
	''' DrawPhaenogramm makes one row per distinct caption, in the order the captions were first
	''' seen.
	''' </summary>
	Private _Data As New List(Of udtPhaenogrammData)
	''' <summary>
	''' Maps slot index 1 to 36 onto slot codes of the form month × 10 + third. It is filled once in
	''' the constructor and only read after that.
	''' </summary>
	Private _MonatsCodes As Dictionary(Of Integer, Integer)

	Public Property BrushPrimeTime As Brush = New SolidBrush(Color.FromArgb(39, 89, 203))
	Public Property BrushSecondaryTime As Brush = New SolidBrush(Color.FromArgb(150, 200, 255))
	Public Property BrushLines As Brush = Brushes.Black
	Public Property BrushText As Brush = Brushes.Black
	Public Property TextFontBold As Font = New Font("Calibri", 11, FontStyle.Bold)
	Public Property TextFontRegular As Font = New Font("Calibri", 11, FontStyle.Regular)
	''' <summary>
	''' Bars are inset 5 pixels from the top and bottom of their row, so a RowHeight of 10 or less
	''' leaves bars with no height.
	''' </summary>
	Public Property RowHeight As Integer = 25
	''' <summary>
	''' The 36 slot columns are taken from the right edge and the rest on the left holds captions.
	''' If this is not larger than 36 × ColumnWidth, the caption area has zero or negative width.
	''' </summary>
	Public Property ImageWidth As Integer = 1000
    ''' <summary>
    ''' With the defaults, the slot columns take 36 × 20 = 720 pixels, which leaves 280 pixels for
    ''' the caption area.
    ''' </summary>
    Public Property ColumnWidth As Integer = 20
	Public Property Caption As String = ""

    ''' <summary>
    ''' GetDrawingMode compares these values with &lt; so that a stronger state wins, so their
    ''' numeric order matters. Secondary states rank below prime states, and PrimeTime ranks above
    ''' every other state the method produces. Reordering the values changes how overlapping entries
    ''' merge.
    ''' </summary>
    Private Enum eItemDrawMode
		NoFill = 0
		StartSecondaryTime = 1
		EndSecondaryTime = 2
		SecondaryTime = 3
		StartPrimeTime = 4
		EndPrimeTime = 5
		StartPrimeTimeAndSecondary = 6
		EndPrimeTimeAndSecondary = 7
		PrimeTime = 8
		StartEndPrimeTime = 9
		StartEndSecondaryTime = 10
	End Enum

	''' <summary>
	''' Start and Ende hold slot codes, for example 42 for the second third of April. An Ende below
	''' Start makes the span wrap across the end of the year.
	''' </summary>
	Private Structure udtPhaenogrammData
		Public Caption As String
		Public Start As Integer
		Public Ende As Integer
		Public IsPrimeTime As Boolean
	End Structure

	''' <summary>
	''' Concatenating the month and third digits gives month × 10 + third, because the third is
	''' always one digit. Key 1 becomes 11, key 4 becomes 21 and key 36 becomes 123.
	''' </summary>
	Public Sub New()
        Dim LastID As Integer = 0
        Me._MonatsCodes = New Dictionary(Of Integer, Integer)
		For M As Integer = 1 To 12
			For Q As Integer = 1 To 3
				LastID += 1
				Me._MonatsCodes.Add(LastID, CInt(M.ToString & Q.ToString))
			Next
		Next
	End Sub

	Public Sub ClearData()
		_Data?.Clear()
	End Sub

	''' <summary>
	''' Stores the entry without checking the codes and returns True in every case. Codes not of the
	''' form month × 10 + third never match a boundary slot, but they can still bound a span in
	''' GetDrawingMode.
	''' </summary>
	Public Function AddData(Caption As String, Start As Integer, Ende As Integer, IsPrimeTime As Boolean) As Boolean

		Dim NewData As New udtPhaenogrammData With {.Caption = Caption, .Start = Start, .Ende = Ende, .IsPrimeTime = IsPrimeTime}

		_Data.Add(NewData)

		Return True
	End Function

	''' <summary>
	''' The Bitmap is sized to the distinct captions. It has a header row with month names, a row
	''' with the A, M and E labels for each third, one row per caption, and a legend strip below the
	''' grid. The pen and Graphics made here are disposed before returning, and the caller owns the
	''' returned image.
	''' </summary>
	Public Function DrawPhaenogramm() As Image
		Dim SF As New StringFormat
		Dim MonatsKurz() As String = {"Jan", "Feb", "Mrz", "Apr", "Mai", "Jun", "Jul", "Aug", "Sep", "Okt", "Nov", "Dez"}
		Dim Items As New List(Of String)
		Dim Phaenogramm As Image
		Dim Grafix As Graphics
		Dim SBase As Integer
		Dim RowN As Integer
		Dim Mode As eItemDrawMode
		Dim X1 As Integer
		Dim X2 As Integer
		Dim Y1 As Integer
		Dim Y2 As Integer
        Dim MonatsCode As Integer
        Dim LinePen As New Pen(Me.BrushLines, 1)

        ' Distinct rows are found with a case-sensitive match, while GetDrawingMode matches
        ' captions ignoring case and surrounding spaces.
        For Each Herd In _Data
            If Not Items.Contains(Herd.Caption) Then
                Items.Add(Herd.Caption)
            End If
		Next

		' The height covers two header rows, one row per caption and one legend row, plus 10
		' pixels. With 4 captions and a RowHeight of 25, that is 7 × 25 + 10 = 185.
		Phaenogramm = New Bitmap(Me.ImageWidth, (Items.Count + 3) * Me.RowHeight + 10)
		Grafix = Graphics.FromImage(Phaenogramm)
        Grafix.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        Grafix.FillRectangle(Brushes.White, 0, 0, Phaenogramm.Width - 1, Phaenogramm.Height - 1)
        ' Draws Items.Count + 3 horizontal lines: the tops of the two header rows and of each
        ' caption row, and the bottom of the grid. The legend row below is left open.
        For Row As Integer = 0 To Items.Count + 2
            X1 = 0
            X2 = Me.ImageWidth
            Y1 = Row * Me.RowHeight
            Y2 = Row * Me.RowHeight
            Grafix.DrawLine(LinePen, X1, Y1, X2, Y2)
        Next

        ' Left edge of the first slot column; everything to the left of SBase is the caption area.
        SBase = Me.ImageWidth - (36 * ColumnWidth)
		X1 = 0
		X2 = 0
		Y1 = 0
		Y2 = (Items.Count + 2) * Me.RowHeight
		Grafix.DrawLine(LinePen, X1, Y1, X2, Y2)

		X1 = Phaenogramm.Width - 1
		X2 = Phaenogramm.Width - 1
		Y1 = 0
		Y2 = (Items.Count + 2) * Me.RowHeight
        Grafix.DrawLine(LinePen, X1, Y1, X2, Y2)

        ' Month separators fall every three columns and run only through the header row, so each
        ' month name sits in a cell three columns wide.
        For i As Integer = 0 To 11
			X1 = SBase + i * (Me.ColumnWidth * 3)
			X2 = X1
			Y1 = 0
			Y2 = Me.RowHeight
			Grafix.DrawLine(LinePen, X1, Y1, X2, Y2)
		Next

        ' Separators for every slot column, from the second row down to the bottom of the grid;
        ' the right edge of the last column is the outer border drawn above.
        For i As Integer = 0 To 35
            X1 = SBase + i * Me.ColumnWidth
            X2 = X1
            Y1 = Me.RowHeight
            Y2 = (Items.Count + 2) * Me.RowHeight
            Grafix.DrawLine(LinePen, X1, Y1, X2, Y2)
        Next

        SF.Alignment = StringAlignment.Near
		Grafix.DrawString(Me.Caption, Me.TextFontBold, Me.BrushText, New Rectangle(1, 2, SBase - 2, RowHeight - 4), SF)

        For i As Integer = 0 To 11
            X1 = SBase + i * (Me.ColumnWidth * 3) + 1
            Y1 = 2
            X2 = Me.ColumnWidth * 3 - 2
            Y2 = Me.RowHeight - 4
            SF.Alignment = StringAlignment.Center
            Grafix.DrawString(MonatsKurz(i), Me.TextFontBold, Me.BrushText, New Rectangle(X1, Y1, X2, Y2), SF)
        Next

        ' Labels each third of a month A, M or E in the second row; the three cases differ only in
        ' how far into the month the column sits.
        For m As Integer = 0 To 11
			For Q As Integer = 1 To 3
				Y1 = Me.RowHeight + 2
				X2 = Me.ColumnWidth - 2
				Y2 = Me.RowHeight - 4
                SF.Alignment = StringAlignment.Center
                Select Case Q
				Case 1
					X1 = SBase + m * (Me.ColumnWidth * 3) + 1
					Grafix.DrawString("A", Me.TextFontRegular, Me.BrushText, New Rectangle(X1, Y1, X2, Y2), SF)
				Case 2
					X1 = SBase + m * (Me.ColumnWidth * 3) + Me.ColumnWidth + 1
                    Grafix.DrawString("M", Me.TextFontRegular, Me.BrushText, New Rectangle(X1, Y1, X2, Y2), SF)
                Case 3
					X1 = SBase + m * (Me.ColumnWidth * 3) + Me.ColumnWidth + Me.ColumnWidth + 1
                    Grafix.DrawString("E", Me.TextFontRegular, Me.BrushText, New Rectangle(X1, Y1, X2, Y2), SF)
                End Select
			Next
		Next

		For i As Integer = 0 To Items.Count - 1
			X1 = 1
			X2 = SBase - 2
			' Captions start in grid row 2, below the two header rows.
			Y1 = 2 + (i + 2) * Me.RowHeight
			Y2 = Me.RowHeight - 4
            SF.Alignment = StringAlignment.Near
            Grafix.DrawString(Items(i), Me.TextFontRegular, Me.BrushText, New Rectangle(X1, Y1, X2, Y2), SF)
        Next

		' The slot code is rebuilt as month × 10 + third, so it matches both the constructor's
		' table and the stored Start and Ende values.
		For RowN = 0 To Items.Count - 1
			Y1 = 5 + (RowN + 2) * Me.RowHeight
			Y2 = Me.RowHeight - 10

            For MonatsV As Integer = 1 To 12
                For Viertel As Integer = 1 To 3
                    MonatsCode = MonatsV * 10 + Viertel
                    Mode = GetDrawingMode(Items(RowN), CInt(MonatsCode), _Data, False)
                    X1 = SBase + (MonatsV - 1) * (Me.ColumnWidth * 3) + (Viertel - 1) * Me.ColumnWidth
                    X2 = Me.ColumnWidth

                    Select Case Mode
                        Case eItemDrawMode.PrimeTime
                            Grafix.FillRectangle(Me.BrushPrimeTime, X1, Y1, X2, Y2)

                        Case eItemDrawMode.SecondaryTime
                            Grafix.FillRectangle(Me.BrushSecondaryTime, X1, Y1, X2, Y2)

                        ' Start states are inset one pixel on the left, which leaves a thin gap
                        ' before the first slot of a bar. GetDrawingMode turns a start into a full
                        ' slot when the previous slot ends a bar of the same kind, so joined bars
                        ' show no gap.
                        Case eItemDrawMode.StartPrimeTime
                            Grafix.FillRectangle(Me.BrushPrimeTime, New Rectangle(X1 + 1, Y1, X2 - 1, Y2))
                        Case eItemDrawMode.StartSecondaryTime
                            Grafix.FillRectangle(Me.BrushSecondaryTime, New Rectangle(X1 + 1, Y1, X2 - 1, Y2))

                        Case eItemDrawMode.EndPrimeTime
                            Grafix.FillRectangle(Me.BrushPrimeTime, X1, Y1, X2, Y2)
                        Case eItemDrawMode.EndSecondaryTime
                            Grafix.FillRectangle(Me.BrushSecondaryTime, X1, Y1, X2, Y2)

                        ' Both brushes fill the same rectangle and the prime brush is painted
                        ' last. With the default opaque brushes, a slot shared by prime and
                        ' secondary entries therefore shows as prime time.
                        Case eItemDrawMode.EndPrimeTimeAndSecondary
                            Grafix.FillRectangle(Me.BrushSecondaryTime, X1, Y1, X2, Y2)
                            Grafix.FillRectangle(Me.BrushPrimeTime, X1, Y1, X2, Y2)

                        Case eItemDrawMode.StartPrimeTimeAndSecondary
                            Grafix.FillRectangle(Me.BrushSecondaryTime, X1, Y1, X2, Y2)
                            Grafix.FillRectangle(Me.BrushPrimeTime, X1, Y1, X2, Y2)
                    End Select
                Next
            Next
        Next

		' Legend below the grid: a prime-time swatch at x 10 and a secondary-time swatch at x 120,
		' each followed by its label in a box 100 pixels wide.
		X1 = 10
		X2 = Me.ColumnWidth
		Y1 = (Items.Count + 2) * Me.RowHeight + 10
		Y2 = Me.RowHeight - 10
		Grafix.FillRectangle(Me.BrushPrimeTime, X1, Y1, X2, Y2)

		X1 = 10 + Me.ColumnWidth + 5
		X2 = 100
		Y1 = (Items.Count + 2) * Me.RowHeight + 9
		Y2 = Me.RowHeight
		SF.Alignment = StringAlignment.Near
		Grafix.DrawString("Hauptzeit", Me.TextFontRegular, Me.BrushText, New Rectangle(X1, Y1, X2, Y2), SF)

		X1 = 120
		X2 = Me.ColumnWidth
		Y1 = (Items.Count + 2) * Me.RowHeight + 10
		Y2 = Me.RowHeight - 10
		Grafix.FillRectangle(Me.BrushSecondaryTime, X1, Y1, X2, Y2)

		X1 = 120 + Me.ColumnWidth + 5
		X2 = 100
		Y1 = (Items.Count + 2) * Me.RowHeight + 9
		Y2 = Me.RowHeight
		SF.Alignment = StringAlignment.Near
        Grafix.DrawString("Nebenzeit", Me.TextFontRegular, Me.BrushText, New Rectangle(X1, Y1, X2, Y2), SF)

        LinePen.Dispose()
        Grafix.Dispose()
        Return Phaenogramm
    End Function

    ''' <summary>
    ''' Folds every entry with a matching caption into Mode; each entry can only raise the state or
    ''' combine prime and secondary into a mixed state. When OnlyCheck is False, it then checks the
    ''' neighbouring slot through a recursive call with OnlyCheck True, which stops after the
    ''' folding step.
    ''' </summary>
    Private Function GetDrawingMode(Caption As String, MonatsCode As Integer, Data As List(Of udtPhaenogrammData), OnlyCheck As Boolean) As eItemDrawMode
        Dim Mode As eItemDrawMode = eItemDrawMode.NoFill
        Dim LastID As Integer

        For Each Herd In Data
            If Not Herd.Caption.Trim.ToLower = Caption.Trim.ToLower Then Continue For

            ' For an entry that starts and ends in this slot, prime time overrides any state.
            ' Secondary time applies only when nothing, or only secondary time, is set so far.
            If Herd.Start = MonatsCode And Herd.Ende = MonatsCode Then
                If Herd.IsPrimeTime Then
                    Mode = eItemDrawMode.PrimeTime
                Else
                    Select Case Mode
                        Case eItemDrawMode.StartSecondaryTime, eItemDrawMode.EndSecondaryTime, eItemDrawMode.SecondaryTime
                            Mode = eItemDrawMode.SecondaryTime
                        Case eItemDrawMode.NoFill
                            Mode = eItemDrawMode.SecondaryTime
                    End Select
                End If
            ElseIf Herd.Start = MonatsCode Then
                If Herd.IsPrimeTime Then
                    Select Case Mode
                        Case eItemDrawMode.StartSecondaryTime, eItemDrawMode.EndSecondaryTime, eItemDrawMode.SecondaryTime
                            Mode = eItemDrawMode.StartPrimeTimeAndSecondary
                        Case Else
                            If Mode < eItemDrawMode.StartPrimeTime Then Mode = eItemDrawMode.StartPrimeTime
                    End Select
                Else
                    If Mode < eItemDrawMode.StartSecondaryTime Then Mode = eItemDrawMode.StartSecondaryTime
                End If
            ElseIf Herd.Ende = MonatsCode Then
                If Herd.IsPrimeTime Then
                    Select Case Mode
                        Case eItemDrawMode.StartSecondaryTime, eItemDrawMode.EndSecondaryTime, eItemDrawMode.SecondaryTime
                            Mode = eItemDrawMode.EndPrimeTimeAndSecondary
                        Case Else
                            If Mode < eItemDrawMode.EndPrimeTime Then Mode = eItemDrawMode.EndPrimeTime
                    End Select
                Else
                    If Mode < eItemDrawMode.EndSecondaryTime Then Mode = eItemDrawMode.EndSecondaryTime
                End If
            End If

            ' Slots strictly inside a span; the boundary slots were handled above. For example,
            ' Start 42 and Ende 61 put 43, 51, 52 and 53 inside, and a secondary entry there turns
            ' an existing StartPrimeTime into StartPrimeTimeAndSecondary.
            If Herd.Ende > Herd.Start Then
                If MonatsCode > Herd.Start And MonatsCode < Herd.Ende Then
                    If Herd.IsPrimeTime Then
                        If Mode < eItemDrawMode.PrimeTime Then Mode = eItemDrawMode.PrimeTime
                    Else
                        Select Case Mode
                            Case eItemDrawMode.StartPrimeTime
                                Mode = eItemDrawMode.StartPrimeTimeAndSecondary

                            Case eItemDrawMode.EndPrimeTime
                                Mode = eItemDrawMode.EndPrimeTimeAndSecondary

                            Case Else
                                If Mode < eItemDrawMode.SecondaryTime Then Mode = eItemDrawMode.SecondaryTime
                        End Select
                    End If
                End If
            ElseIf Herd.Ende < Herd.Start Then
                ' Ende below Start means the span wraps past December. With Start 113 and Ende 22,
                ' the slots above 113 (121, 122, 123) and below 22 (11, 12, 13, 21) are inside.
                If MonatsCode > Herd.Start Or MonatsCode < Herd.Ende Then
                    If Herd.IsPrimeTime Then
                        If Mode < eItemDrawMode.PrimeTime Then Mode = eItemDrawMode.PrimeTime
                    Else
                        Select Case Mode
                            Case eItemDrawMode.StartPrimeTime
                                Mode = eItemDrawMode.StartPrimeTimeAndSecondary

                            Case eItemDrawMode.EndPrimeTime
                                Mode = eItemDrawMode.EndPrimeTimeAndSecondary

                            Case Else
                                If Mode < eItemDrawMode.SecondaryTime Then Mode = eItemDrawMode.SecondaryTime
                        End Select
                    End If
                End If
            End If
        Next

        ' Neighbour checks return the folded state without joining, which ends the recursion after
        ' one level.
        If OnlyCheck Then Return Mode

        ' A start slot whose previous slot ends a bar of the same kind becomes a full slot, and so
        ' does an end slot whose next slot starts one. For example, a prime entry ending at 51 and
        ' another starting at 52 give EndPrimeTime at 51 and StartPrimeTime at 52. Each slot sees
        ' the other, so both become PrimeTime.
        Select Case Mode
            Case eItemDrawMode.StartPrimeTime, eItemDrawMode.StartPrimeTimeAndSecondary
                LastID = GetMonatsCodePrev(MonatsCode)
                If LastID > 0 Then
                    Select Case GetDrawingMode(Caption, LastID, Data, True)
                        Case eItemDrawMode.EndPrimeTime, eItemDrawMode.EndPrimeTimeAndSecondary
                            Mode = eItemDrawMode.PrimeTime
                    End Select
                End If

            Case eItemDrawMode.EndPrimeTime, eItemDrawMode.EndPrimeTimeAndSecondary
                LastID = GetMonatsCodeNext(MonatsCode)
                If LastID > 0 Then
                    Select Case GetDrawingMode(Caption, LastID, Data, True)
                        Case eItemDrawMode.StartPrimeTime, eItemDrawMode.StartPrimeTimeAndSecondary
                            Mode = eItemDrawMode.PrimeTime
                    End Select
                End If

            Case eItemDrawMode.StartSecondaryTime
                LastID = GetMonatsCodePrev(MonatsCode)
                If LastID > 0 Then
                    Select Case GetDrawingMode(Caption, LastID, Data, True)
                        Case eItemDrawMode.EndSecondaryTime
                            Mode = eItemDrawMode.SecondaryTime
                    End Select
                End If

            Case eItemDrawMode.EndSecondaryTime
                LastID = GetMonatsCodeNext(MonatsCode)
                If LastID > 0 Then
                    Select Case GetDrawingMode(Caption, LastID, Data, True)
                        Case eItemDrawMode.StartSecondaryTime
                            Mode = eItemDrawMode.SecondaryTime
                    End Select
                End If
        End Select

        Return Mode
    End Function

	''' <summary>
	''' Finds the index of MonatsCode by a linear search, then steps back one, wrapping from index 1
	''' to 36, so 21 gives 13 and 11 gives 123. A code not in the table leaves the index at 0, and
	''' looking up index -1 throws KeyNotFoundException.
	''' </summary>
	Private Function GetMonatsCodePrev(MonatsCode As Integer) As Integer
		Dim KeyValue As Integer = 0

		For Each Herd In Me._MonatsCodes.Keys
			If Me._MonatsCodes(Herd) = MonatsCode Then
				KeyValue = Herd
				Exit For
			End If
		Next

		If KeyValue = 1 Then
			KeyValue = 36
		Else
			KeyValue -= 1
		End If

		Return _MonatsCodes(KeyValue)
	End Function

	''' <summary>
	''' Steps forward from the index of MonatsCode, wrapping from index 36 to 1, so 13 gives 21 and
	''' 123 gives 11. An unknown code leaves the index at 0, which becomes 1 and returns 11.
	''' </summary>
	Private Function GetMonatsCodeNext(MonatsCode As Integer) As Integer
		Dim KeyValue As Integer = 0

		For Each Herd In Me._MonatsCodes.Keys
			If Me._MonatsCodes(Herd) = MonatsCode Then
				KeyValue = Herd
				Exit For
			End If
		Next

		If KeyValue = 36 Then
			KeyValue = 1
		Else
			KeyValue += 1
		End If

		Return _MonatsCodes(KeyValue)
	End Function

End Class
