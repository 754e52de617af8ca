' Static helpers for string lists, VB Collections and string-keyed dictionaries with optional
' case-insensitive matching, plus numeric and text utilities. The Add and Remove helpers first
' call the matching Contains or ContainsKey overload, so duplicates are skipped and removing an
' absent value does nothing. IsNumber uses StringCount to reject text with more than one dot or
' comma. CDbl_DE calls IsNumber before converting German-style decimals. No member keeps state,
' and every method is Shared.
Imports System.Text

Public Class clsGlobalFunctions

#Region "Listen-Funktionen"
    ''' <summary>
    ''' Removes only the first matching entry. With ignoreCase the match compares lower-cased text,
    ''' so "ABC" removes a stored "abc".
    ''' </summary>
    Public Shared Sub RemoveItem(ByVal list As List(Of String), ByVal value As String, Optional ignoreCase As Boolean = True)
        If Contains(list, value, ignoreCase) Then
            If ignoreCase Then
                For Each a As String In list
                    If a.ToLower = value.ToLower Then
                        list.Remove(a)
                        ' The loop must stop right after Remove, because continuing a For Each
                        ' over a List that has just changed throws InvalidOperationException.
                        Exit For
                    End If
                Next
            Else
                list.Remove(value)
            End If
        End If
    End Sub
    Public Shared Sub RemoveItem(ByVal list As Collection, ByVal value As String, Optional ignoreCase As Boolean = True)
        If Contains(list, value, ignoreCase) Then
            If ignoreCase Then
                ' Collection indices start at 1.
                For i As Integer = 1 To list.Count
                    If CStr(list(i)).ToLower = value.ToLower Then
                        list.Remove(i)
                        ' The For bound is read once, so after a removal the loop must stop or it
                        ' would index past the shortened end.
                        Exit For
                    End If
                Next
            Else
                For i As Integer = 1 To list.Count
                    If CStr(list(i)) = value Then
                        list.Remove(i)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' With the default ignoreCase, a list holding "Abc" rejects "abc". With ignoreCase False, both
    ''' are kept.
    ''' </summary>
    Public Shared Sub AddItem(ByVal list As List(Of String), ByVal value As String, Optional ignoreCase As Boolean = True)
        If Not Contains(list, value, ignoreCase) Then list.Add(value)
    End Sub
    Public Shared Sub AddItem(ByVal list As Collection, ByVal value As String, Optional ignoreCase As Boolean = True)
        If Not Contains(list, value, ignoreCase) Then list.Add(value)
    End Sub

    Public Shared Function Contains(ByVal list As List(Of String), ByVal value As String, Optional ignoreCase As Boolean = True) As Boolean
        If ignoreCase Then
            Return list.Any(Function(s) s.Equals(value, StringComparison.OrdinalIgnoreCase))
        Else
            Return list.Contains(value)
        End If
    End Function
    Public Shared Function Contains(ByVal list As Collection, ByVal value As String, Optional ignoreCase As Boolean = True) As Boolean
        If ignoreCase Then
            ' Cast(Of String) throws InvalidCastException if the collection holds an item that is
            ' not a string.
            Return list.Cast(Of String).Any(Function(s) s.Equals(value, StringComparison.OrdinalIgnoreCase))
        Else
            Return list.Cast(Of String).Contains(value)
        End If
    End Function
    ''' <summary>
    ''' The case-insensitive path reads the items through the Collection member, while the exact
    ''' path delegates to clsCollection's own Contains.
    ''' </summary>
    Public Shared Function Contains(ByVal list As clsCollection, ByVal value As String, Optional ignoreCase As Boolean = True) As Boolean
        If ignoreCase Then
            Return list.Collection.Cast(Of String).Any(Function(s) s.Equals(value, StringComparison.OrdinalIgnoreCase))
        Else
            Return list.Contains(value)
        End If
    End Function
#End Region

#Region "Dictionary-Funktionen"
    ''' <summary>
    ''' The case-insensitive lookup scans every key and compares upper-cased text, so it is linear
    ''' in the number of keys, unlike the hashed lookup used when ignoreCase is False.
    ''' </summary>
    Public Shared Function ContainsKey(ByVal dict As Dictionary(Of String, Object), ByVal key As String, Optional ignoreCase As Boolean = True) As Boolean
        If ignoreCase Then
            For Each a As String In dict.Keys
                If a.ToUpper = key.ToUpper Then
                    Return True
                End If
            Next
            Return False
        Else
            Return dict.ContainsKey(key)
        End If
    End Function

    ''' <summary>
    ''' Returns the value of the first matching key. Nothing comes back both for a missing key and
    ''' for a key stored with a Nothing value, so the two cannot be told apart.
    ''' </summary>
    Public Shared Function GetDictItem(ByVal dict As Dictionary(Of String, Object), ByVal key As String, Optional ignoreCase As Boolean = True) As Object
        If ignoreCase Then
            For Each a As String In dict.Keys
                If a.ToUpper = key.ToUpper Then
                    Return dict.Item(a)
                End If
            Next
            Return Nothing
        Else
            If dict.ContainsKey(key) Then
                Return dict.Item(key)
            Else
                Return Nothing
            End If
        End If
    End Function
    ''' <summary>
    ''' An existing key, matched by the ignoreCase rule, keeps its old value and the new value is
    ''' silently dropped.
    ''' </summary>
    Public Shared Sub AddDictItem(ByVal dict As Dictionary(Of String, Object), ByVal key As String, value As Object, Optional ignoreCase As Boolean = True)
        If Not ContainsKey(dict, key, ignoreCase) Then
            dict.Add(key, value)
        End If
    End Sub
    Public Shared Sub RemoveDictItem(ByVal dict As Dictionary(Of String, Object), ByVal key As String, value As Object, Optional ignoreCase As Boolean = True)
        If ContainsKey(dict, key, ignoreCase) Then
            If ignoreCase Then
                ' Removing during enumeration works only because Exit For follows at once;
                ' continuing would throw on the changed Keys collection.
                For Each a As String In dict.Keys
                    If a.ToUpper = key.ToUpper Then
                        dict.Remove(a)
                        Exit For
                    End If
                Next
            Else
                dict.Remove(key)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns False for Nothing, DBNull, blank strings and text with more than one dot or more
    ''' than one comma, e.g. "1.234.567". Otherwise it accepts whatever Double.TryParse takes with
    ''' NumberStyles.Any in the current culture, such as "1.234,5" under a German culture.
    ''' </summary>
    Public Shared Function IsNumber(ByVal oObject As Object) As Boolean
        If oObject Is Nothing Then
            Return False
        End If
        If oObject Is DBNull.Value Then Return False
        If TypeOf (oObject) Is String Then
            If CStr(oObject).Trim = "" Then
                Return False
            End If
        End If
        If StringCount(CStr(oObject), ".") > 1 Then
            Return False
        End If
        If StringCount(CStr(oObject), ",") > 1 Then
            Return False
        End If

        Dim dValue As Double = 0
        If Double.TryParse(CStr(oObject), Globalization.NumberStyles.Any, Globalization.NumberFormatInfo.CurrentInfo, dValue) Then
            Return True
        Else
            ' The second attempt uses Convert.ToString of the object, which can format non-string
            ' values differently from CStr.
            If Double.TryParse(Convert.ToString(oObject), Globalization.NumberStyles.Any, Globalization.NumberFormatInfo.CurrentInfo, dValue) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Counts matches ignoring case, so StringCount("aAa", "a") is 3.
    ''' </summary>
    Public Shared Function StringCount(ByVal Text As String, ByVal Find As String) As Integer
        Return StringCount(Text, Find, StringComparison.InvariantCultureIgnoreCase)
    End Function
    ''' <summary>
    ''' Shortens by keeping the head and the tail around ReplaceText. For example, 15 characters
    ''' with MaxLength 10: Round(7/2)=4 gives "abcd", then "...", then the last 3, giving
    ''' "abcd...mno". Math.Round rounds halves to even, so 2.5 gives 2. Text no longer than MaxLength
    ''' is returned unchanged. MaxLength must be at least ReplaceText.Length.
    ''' </summary>
    Public Shared Function GetStringWithLength(Text As String, MaxLength As Integer, Optional ByVal ReplaceText As String = "...") As String
        Dim iHalfLength, iRemainDiff As Integer
        Dim sb As New StringBuilder
        If Text.Length <= MaxLength Then Return Text
        iHalfLength = CInt(Math.Round((MaxLength - ReplaceText.Length) / 2, 0))
        sb.Append(Text.Substring(0, iHalfLength))
        sb.Append(ReplaceText)
        iRemainDiff = MaxLength - sb.Length
        ' Turns the tail length into a start index: in the 15-character example, 10 - 7 = 3
        ' characters remain, so the tail starts at index 12.
        iRemainDiff = Text.Length - iRemainDiff
        sb.Append(Text.Substring(iRemainDiff))
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Each search starts one past the previous hit, so overlapping matches count: "aaa" with "aa"
    ''' gives 2. An empty or Nothing Find returns -1 instead of matching at every position.
    ''' </summary>
    Public Shared Function StringCount(ByVal Text As String, ByVal Find As String, ByVal CompareType As StringComparison) As Integer
        Dim i As Integer = 0
        Dim res As Integer = -1
        If IsNothing(Find) OrElse Find.Length = 0 Then
            Return -1
        End If
        Do
            res = Text.IndexOf(Find, res + 1, CompareType)
            If res >= 0 Then
                i += 1
            End If
        Loop While res >= 0
        Return i
    End Function
    ''' <summary>
    ''' Strips, rather than replaces, every character from IO.Path.GetInvalidPathChars.
    ''' GetCleanFileName does the same with the stricter file-name set, which also removes path
    ''' separators.
    ''' </summary>
    Public Shared Function GetCleanPath(ByVal Path As String) As String
        For Each InvalidChar As Char In IO.Path.GetInvalidPathChars
            Path = Path.Replace(CStr(InvalidChar), "")
        Next
        Return Path
    End Function
    Public Shared Function GetCleanFileName(ByVal FileName As String) As String
        For Each InvalidChar As Char In IO.Path.GetInvalidFileNameChars
            FileName = FileName.Replace(CStr(InvalidChar), "")
        Next
        Return FileName
    End Function
    ''' <summary>
    ''' Returns 0 instead of throwing for Nothing, DBNull, blank or non-numeric input.
    ''' </summary>
    Public Shared Function CDbl_DE(ByVal Value As Object) As Double
        If Value Is Nothing Then
            Return 0
        End If

        If Value Is DBNull.Value Then
            Return 0
        End If
        If Value.ToString.Trim = "" Then
            Return 0
        End If
        If IsNumber(Value.ToString) = False Then
            Return 0
        End If

        Dim sValue As String = Value.ToString
        ' When a dot comes before the first comma, dots are treated as thousands separators and
        ' dropped. "1.234,56" becomes "1234,56"; the comma then becomes a decimal point, and
        ' invariant parsing yields 1234.56. Without a comma, IndexOf returns -1, so "1.5" keeps
        ' its dot and parses as 1.5, while "1,5" becomes 1.5.
        If sValue.IndexOf(".") < sValue.IndexOf(",") Then sValue = sValue.Replace(".", "")
        Return Double.Parse(sValue.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)

    End Function

End Class
