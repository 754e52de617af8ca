''' <summary>
''' Keeps named lists of strings in one dictionary, with each key trimmed and lower-cased, so "
''' Colors" and "colors" share a list. Items within a list are compared case-sensitively and
''' duplicates are skipped; ClearItems drops the whole key. ListItems returns the stored list
''' itself, so changing it changes the stored items. An unknown key yields a fresh empty list that
''' is not stored.
''' </summary>
Public Class clsListOfItems

    Private _Lists As Dictionary(Of String, List(Of String))

    Sub New()
        _Lists = New Dictionary(Of String, System.Collections.Generic.List(Of String))
    End Sub

    Public Sub AddItem(ByVal Key As String, ByVal Item As String)
        If Not _Lists.ContainsKey(Key.Trim.ToLower) Then
            Dim lst As New List(Of String)
            lst.Add(Item)
            _Lists.Add(Key.Trim.ToLower, lst)
        Else
            If Not _Lists(Key.Trim.ToLower).Contains(Item) Then
                _Lists(Key.Trim.ToLower).Add(Item)
            End If
        End If
    End Sub
    Public Sub RemoveItem(ByVal Key As String, ByVal Item As String)
        If _Lists.ContainsKey(Key.Trim.ToLower) Then
            If _Lists(Key.Trim.ToLower).Contains(Item) Then
                _Lists(Key.Trim.ToLower).Remove(Item)
            End If
        End If
    End Sub
    Public Sub ClearItems(Key As String)
        If _Lists.ContainsKey(Key.Trim.ToLower) Then
            _Lists.Remove(Key.Trim.ToLower)
        End If
    End Sub
    Public Function ListItemsAsString(ByVal Key As String, Optional Seperator As String = "|") As String
        Dim sb As New System.Text.StringBuilder
        For Each sItem As String In ListItems(Key)
            ' A separator is added only once the text so far is non-blank, so leading empty or
            ' whitespace items get none: ["", "a", "b"] gives "a|b".
            If sb.ToString.Trim <> "" Then
                sb.Append(Seperator)
            End If
            sb.Append(sItem)
        Next
        Return sb.ToString
    End Function
    Public Function ListItems(ByVal Key As String) As System.Collections.Generic.List(Of String)
        If _Lists.ContainsKey(Key.Trim.ToLower) Then
            Return _Lists(Key.Trim.ToLower)
        Else
            Return New System.Collections.Generic.List(Of String)
        End If
    End Function

End Class
