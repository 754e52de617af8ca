' Stores and restores per-user DataGridView layout (column fill weights, pixel widths and display
' order), a list of visible field names, and column filter expressions. All of it goes through
' clsRegistry form settings keyed by AppTitle and FormName. Each Save/Restore pair builds the same
' uppercased key from a prefix, the grid name and GridTitle, so a grid only finds its own values
' when both calls pass the same FormName and GridTitle. An empty FormName makes every method skip
' storage and still report success. Filter methods work on a DataGridFilterExtender whose filter
' array has one slot per grid column.
Imports NORNERIO.Standard.BaseClasses

Namespace Components
Public Class clsDataGridView

    ''' <summary>
    ''' Reads each column's stored fill weight, or a default that splits 50000 evenly over the
    ''' columns, and clamps it to 1..50000. FillWeight must be positive, and the grid caps the sum
    ''' of all weights at 65535. For 4 columns the default is 12500, and for grid "dgv1", no
    ''' GridTitle and column "Name" the key is "WEIGHT_DGV1__NAME". Any exception, including a
    ''' rejected weight, returns False.
    ''' </summary>
    Public Function RestoreUserGridColumnWeights(ByRef DataGridView As DataGridView, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        RestoreUserGridColumnWeights = False
        Try
            Dim mr As New clsRegistry
            Dim wdt As Integer

            ' Parameter prüfen
            If DataGridView Is Nothing Then Exit Function
            If DataGridView.Columns.Count = 0 Then Exit Function

            If FormName <> "" Then
                wdt = CInt(50000 / DataGridView.Columns.Count)
                If wdt > 50000 Then wdt = 50000
                ' Einstellungen lesen
                For Each gcol As DataGridViewColumn In DataGridView.Columns
                    Dim wgt As Integer = mr.Get34uFormSetting(AppTitle, FormName, CStr("WEIGHT_" & DataGridView.Name & "_" & GridTitle & "_" & gcol.Name).Trim.ToUpper(), wdt.ToString)
                    If wgt > 50000 Then wgt = 50000
                    If wgt < 1 Then wgt = 1
                    gcol.FillWeight = CSng(wgt)
                Next
            End If

            Return True
        Catch Ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each column's current FillWeight under the same key format
    ''' RestoreUserGridColumnWeights reads, so a save followed by a restore reproduces the
    ''' proportions.
    ''' </summary>
    Public Function SaveUserGridColumnWeights(ByRef DataGridView As DataGridView, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        SaveUserGridColumnWeights = False
        Try
            Dim mr As New clsRegistry

            ' Parameter prüfen
            If DataGridView Is Nothing Then Exit Function

            If FormName <> "" Then
                ' Einstellungen schreiben
                For Each gcol As DataGridViewColumn In DataGridView.Columns
                    mr.Save34uFormSetting(AppTitle, FormName, CStr("WEIGHT_" & DataGridView.Name & "_" & GridTitle & "_" & gcol.Name).Trim.ToUpper(), gcol.FillWeight.ToString)
                Next
            End If

            Return True
        Catch Ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets each column's pixel width from its stored value, falling back to 100 when nothing was
    ''' saved. Unlike the weight restore, the value is not clamped.
    ''' </summary>
    Public Function RestoreUserGridColumnWidths(ByRef DataGridView As DataGridView, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        RestoreUserGridColumnWidths = False
        Try
            Dim mr As New clsRegistry
            Dim wdt As Integer

            ' Parameter prüfen
            If DataGridView Is Nothing Then Exit Function
            If DataGridView.Columns.Count = 0 Then Exit Function

            If FormName <> "" Then
                wdt = 100
                ' Einstellungen lesen
                For Each gcol As DataGridViewColumn In DataGridView.Columns
                    gcol.Width = mr.Get34uFormSetting(AppTitle, FormName, CStr("WIDTH_" & DataGridView.Name & "_" & GridTitle & "_" & gcol.Name).Trim.ToUpper(), wdt.ToString)
                Next
            End If

            Return True
        Catch Ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each column's current pixel Width under the WIDTH_ key that
    ''' RestoreUserGridColumnWidths reads.
    ''' </summary>
    Public Function SaveUserGridColumnWidths(ByRef DataGridView As DataGridView, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        SaveUserGridColumnWidths = False
        Try
            Dim mr As New clsRegistry

            ' Parameter prüfen
            If DataGridView Is Nothing Then Exit Function

            If FormName <> "" Then
                ' Einstellungen schreiben
                For Each gcol As DataGridViewColumn In DataGridView.Columns
                    mr.Save34uFormSetting(AppTitle, FormName, CStr("WIDTH_" & DataGridView.Name & "_" & GridTitle & "_" & gcol.Name).Trim.ToUpper(), gcol.Width.ToString)
                Next
            End If

            Return True
        Catch Ex As Exception
            Return False
        End Try
    End Function

    Public Function SaveUserGridColumnPosition(ByRef DataGridView As DataGridView, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        SaveUserGridColumnPosition = False
        Try
            Dim mr As New clsRegistry
            Dim sb As New Text.StringBuilder
            Dim col As DataGridViewColumn

            ' Parameter prüfen
            If DataGridView Is Nothing Then Exit Function

            If FormName <> "" Then
                ' Einstellungen schreiben
                col = DataGridView.Columns.GetFirstColumn(DataGridViewElementStates.None)
                While Not col Is Nothing
                    sb.Append(col.Name & "|")
                    col = DataGridView.Columns.GetNextColumn(col, DataGridViewElementStates.None, DataGridViewElementStates.None)
                End While
                mr.Save34uFormSetting(AppTitle, FormName, CStr("POSITION_" & DataGridView.Name & "_" & GridTitle).Trim.ToUpper(), sb.ToString)
            End If

            Return True
        Catch Ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Assigns DisplayIndex 0, 1, 2 and so on in the saved order. The counter only advances for
    ''' names the grid still has, so a removed column leaves no gap. Columns missing from the saved
    ''' string keep whatever position the grid gives them.
    ''' </summary>
    Public Function RestoreUserGridColumnPosition(ByRef DataGridView As DataGridView, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        RestoreUserGridColumnPosition = False

        Try
            Dim mr As New clsRegistry

            ' Parameter prüfen
            If DataGridView Is Nothing Then Exit Function
            If DataGridView.Columns.Count = 0 Then Exit Function

            If FormName <> "" Then
                ' Einstellungen lesen
                Dim rslt As String = mr.Get34uFormSetting(AppTitle, FormName, CStr("POSITION_" & DataGridView.Name & "_" & GridTitle).Trim.ToUpper(), "")
                If rslt <> "" Then
                    Dim tmp() As String = rslt.Split("|")
                    Dim idx As Integer = 0
                    For Each col As String In tmp
                        ' Split leaves an empty last piece because of the trailing "|", and this
                        ' check skips it.
                        If col <> "" Then
                            If DataGridView.Columns(col) IsNot Nothing Then
                                DataGridView.Columns(col).DisplayIndex = idx
                                idx += 1
                            End If
                        End If
                    Next
                End If
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Stores the given field names as the visible-field list "NAME|CITY|", but only when no list
    ''' exists yet or Force is set, so a user's later changes survive repeated initialisation.
    ''' Returns False for a null or empty list.
    ''' </summary>
    Public Function InitGridViewFields(ByVal GridViewFields As ArrayList, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "", Optional ByVal Force As Boolean = False) As Boolean
        Try
            Dim mr As New clsRegistry
            Dim sb As New Text.StringBuilder

            ' Parameter prüfen
            If GridViewFields Is Nothing Then Exit Function
            If GridViewFields.Count = 0 Then Exit Function

            If FormName <> "" Then
                ' Einstellungen lesen
                Dim rslt As String = mr.Get34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), "")
                ' Einstellungen schreiben
                If rslt = "" Or Force Then
                    For Each Item In GridViewFields
                        rslt = Item
                        sb.Append(rslt.ToString.ToUpper.Trim & "|")
                    Next
                    mr.Save34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), sb.ToString)
                End If
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends one uppercased field to the stored pipe-terminated list. It does not check whether
    ''' the name is already there.
    ''' </summary>
    Public Function AddGridViewField(ByVal GridViewField As String, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        Try
            Dim mr As New clsRegistry
            Dim sb As New Text.StringBuilder

            ' Parameter prüfen
            If GridViewField = "" Then Exit Function

            If FormName <> "" Then
                ' Einstellungen lesen
                Dim rslt As String = mr.Get34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), "")
                ' Einstellungen schreiben
                sb.Append(rslt)
                sb.Append(GridViewField.ToUpper.Trim & "|")
                mr.Save34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), sb.ToString)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every occurrence of the field from the stored list. Prefixing "|" makes each entry,
    ''' including the first, look like "|X|", so only whole names match.
    ''' </summary>
    Public Function RemoveGridViewField(ByVal GridViewField As String, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        Try
            Dim mr As New clsRegistry

            ' Parameter prüfen
            If GridViewField = "" Then Exit Function

            If FormName <> "" Then
                ' Einstellungen lesen
                Dim rslt As String = mr.Get34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), "")
                ' Einstellungen schreiben
                Dim key As String = "|" & GridViewField.ToUpper.Trim & "|"
                rslt = "|" & rslt
                ' Replace does not catch overlapping matches, so the loop repeats until none
                ' remain. For "A|A|", removing A gives "|A|A|", then "|A|" after one pass, then
                ' "|" after the second, and Substring leaves "".
                While rslt.Contains(key)
                    rslt = rslt.Replace(key, "|")
                End While
                rslt = rslt.Substring(1)
                mr.Save34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), rslt)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the whole uppercased name is in the stored list. For example "CITY"
    ''' matches "|NAME|CITY|", but "CITY" does not match "SUBCITY". An empty FormName, an empty
    ''' field or an error gives False.
    ''' </summary>
    Public Function IsVisibleGridViewField(ByVal GridViewField As String, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        Try
            Dim mr As New clsRegistry

            ' Parameter prüfen
            If GridViewField = "" Then Return False

            If FormName <> "" Then
                ' Einstellungen lesen
                Dim rslt As String = mr.Get34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), "")
                ' Einstellungen prüfen
                Return ("|" & rslt).Contains("|" & GridViewField.ToUpper.Trim & "|")
            End If

        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Function SetGridViewFields(ByRef GridViewFields As ArrayList, ByRef EmptyFields As ArrayList, ByVal FormName As String, ByVal AppTitle As String, Optional ByVal GridTitle As String = "") As Boolean
        Dim key As String
        Try
            Dim mr As New clsRegistry
            ' The list is replaced before the parameter checks, so the caller gets an empty list,
            ' not a stale one, even when the method returns early.
            EmptyFields = New ArrayList

            ' Parameter prüfen
            If GridViewFields Is Nothing Then Exit Function
            If GridViewFields.Count = 0 Then Exit Function

            If FormName <> "" Then
                ' Einstellungen lesen
                Dim rslt As String = mr.Get34uFormSetting(AppTitle, FormName, CStr("FIELDS_" & GridTitle).Trim.ToUpper(), "")
                ' Einstellungen schreiben
                For idx As Integer = GridViewFields.Count - 1 To 0 Step -1
                    ' is field to be visible?
                    key = "|" & GridViewFields.Item(idx).ToString.ToUpper.Trim & "|"
                    ' Walking backwards keeps RemoveAt from shifting entries that are still to be
                    ' visited. Names not found in the stored list move from GridViewFields to
                    ' EmptyFields, in reverse of their original order.
                    If Not ("|" & rslt).Contains(key) Then
                        EmptyFields.Add(GridViewFields.Item(idx).ToString)
                        GridViewFields.RemoveAt(idx)
                    End If
                Next
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves every non-blank filter expression as one pipe-terminated string under FILTERS_ plus
    ''' the grid name and GridTitle. Blank slots are dropped, so column positions are not kept;
    ''' RestoreGridViewFilters finds each filter again by the "[Field]" text inside it.
    ''' </summary>
    Public Function SaveGridViewFilters(ByRef DataGridFilterExtender As GridViewExtensions.DataGridFilterExtender, ByVal FormName As String, ByVal AppTitle As String, Optional GridTitle As String = "") As Boolean
        Dim ft As String = ""

        Try
            Dim mr As New clsRegistry
            Dim sb As New Text.StringBuilder

            ' Parameter prüfen
            If DataGridFilterExtender Is Nothing Then Exit Function

            If FormName <> "" Then
                ' Einstellungen lesen
                Dim rslt() As String = DataGridFilterExtender.GetFilters()
                ' Einstellungen schreiben
                For idx As Integer = 0 To rslt.Length - 1
                    ft = ""
                    If rslt(idx).Trim <> "" Then
                        ft = rslt(idx)
                        sb.Append(ft & "|")
                    End If
                Next
                mr.Save34uFormSetting(AppTitle, FormName, CStr("FILTERS_" & DataGridFilterExtender.DataGridView.Name & "_" & GridTitle).Trim.ToUpper(), sb.ToString)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the first stored piece containing "[FIELD]", ignoring case, or "" when none does.
    ''' For field "name", the piece "Convert([Name], 'System.String') LIKE 'Ab*'" matches.
    ''' </summary>
    Private Function GetFieldFilter(ByVal FilterText As String, ByVal Field As String) As String
        GetFieldFilter = ""

        Try

            Dim tmp() As String = FilterText.Split("|")
            For Each filter As String In tmp
                If filter.Trim.ToUpper.Contains("[" & Field.Trim.ToUpper & "]") Then Return filter
            Next
            Return ""

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Builds a filter array with one slot per current column, filled by name lookup in the saved
    ''' string, so filters follow their columns even if the columns moved. When nothing is stored,
    ''' all filters are cleared.
    ''' </summary>
    Public Function RestoreGridViewFilters(ByRef DataGridFilterExtender As GridViewExtensions.DataGridFilterExtender, ByVal FormName As String, ByVal AppTitle As String, Optional GridTitle As String = "") As Boolean
        Dim ft As String

        Try
            Dim mr As New clsRegistry

            ' Parameter prüfen
            If DataGridFilterExtender Is Nothing Then Exit Function

            If FormName <> "" Then
                ' Einstellungen lesen
                ft = mr.Get34uFormSetting(AppTitle, FormName, CStr("FILTERS_" & DataGridFilterExtender.DataGridView.Name & "_" & GridTitle).Trim.ToUpper(), "")
                ' Einstellungen schreiben
                If ft <> "" Then
                    Dim flts(DataGridFilterExtender.DataGridView.Columns.Count - 1) As String
                    For idx As Integer = 0 To DataGridFilterExtender.DataGridView.Columns.Count - 1
                        flts(idx) = GetFieldFilter(ft, DataGridFilterExtender.DataGridView.Columns(idx).Name)
                    Next
                    DataGridFilterExtender.SetFilters(flts)
                Else
                    DataGridFilterExtender.ClearFilters()
                End If
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts a prefix-match filter on the column whose name matches, ignoring case and surrounding
    ''' spaces, and leaves every other slot as it was. If no column matches, the unchanged array is
    ''' set back.
    ''' </summary>
    Public Function AddGridViewFilter(ByRef DataGridFilterExtender As GridViewExtensions.DataGridFilterExtender, ByVal Fieldname As String, ByVal Value As String) As Boolean
        Try
            ' Parameter prüfen
            If DataGridFilterExtender Is Nothing Then Exit Function

            Dim flts() = DataGridFilterExtender.GetFilters
            For idx As Integer = 0 To DataGridFilterExtender.DataGridView.Columns.Count - 1
                If DataGridFilterExtender.DataGridView.Columns.Item(idx).Name.ToUpper.Trim = Fieldname.ToUpper.Trim Then
                    ' Wildcards in the value are bracketed first, then single quotes are doubled
                    ' for the string literal. Value "50%" gives LIKE '50[%]*' and "O'Neil" gives
                    ' LIKE 'O''Neil*'. Convert makes the match work on non-text columns too.
                    flts(idx) = "Convert([" & Fieldname & "], 'System.String') LIKE '" & Replace(EscapeLikeValue(Value), "'", "''") & "*'"
                    Exit For
                End If
            Next
            DataGridFilterExtender.SetFilters(flts)

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Wraps *, %, [ and ] in brackets so a LIKE expression treats them as literal characters. Null
    ''' becomes "".
    ''' </summary>
    Private Function EscapeLikeValue(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Dim sb As New Text.StringBuilder
        For Each c As Char In Value
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[" & c & "]")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    Public Function RemoveGridViewFilter(ByRef DataGridFilterExtender As GridViewExtensions.DataGridFilterExtender, ByVal Fieldname As String) As Boolean
        Try
            ' Parameter prüfen
            If DataGridFilterExtender Is Nothing Then Exit Function

            Dim flts() = DataGridFilterExtender.GetFilters
            For idx As Integer = 0 To flts.Length - 1
                ' Clears only the first filter whose text contains "[Fieldname]" with the name
                ' exactly as passed.
                If flts(idx).Contains("[" & Fieldname & "]") Then
                    flts(idx) = ""
                    Exit For
                End If
            Next
            DataGridFilterExtender.SetFilters(flts)

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
