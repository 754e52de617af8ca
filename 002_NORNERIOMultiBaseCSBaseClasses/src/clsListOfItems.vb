' Keeps named lists of strings in a dictionary whose keys are trimmed and lower-cased, so " Foo"
' and "foo" address the same list. A Nothing key throws on Trim. Items keep their insertion order,
' and an exact, case-sensitive duplicate is never added twice.
Imports System.Text
Imports System.Collections.Generic

<Microsoft.VisualBasic.ComClass("04F3A7E4-4CA2-4957-9077-9976BA3CBFCE", "C8EEA219-C4A6-4EAC-AA86-CA20D28339E3", "F9ED947B-92D3-4992-AF91-373EEC3C7FC4")> _
Public Class clsListOfItems
#Region "COM-GUIDs"
    Public Const ClassId As String = "04F3A7E4-4CA2-4957-9077-9976BA3CBFCE"
    Public Const InterfaceId As String = "C8EEA219-C4A6-4EAC-AA86-CA20D28339E3"
    Public Const EventsId As String = "F9ED947B-92D3-4992-AF91-373EEC3C7FC4"
#End Region
    Private _Lists As New Dictionary(Of String, List(Of String))
#Region "Functions"
    Public Sub AddItem(ByVal Key As String, ByVal Item As String)
        If _Lists.ContainsKey(Key.Trim.ToLower) Then
            ' The duplicate check is case-sensitive, so "A" and "a" are both kept.
            If _Lists.Item(Key.Trim.ToLower).Contains(Item) = False Then
                _Lists.Item(Key.Trim.ToLower).Add(Item)
            End If
        Else
            Dim NewList As New List(Of String)
            NewList.Add(Item)
            _Lists.Add(Key.Trim.ToLower, NewList)
        End If
    End Sub
    Public Sub RemoveItem(ByVal Key As String, ByVal Item As String)
        If _Lists.ContainsKey(Key.Trim.ToLower) AndAlso _Lists.Item(Key.Trim.ToLower).Contains(Item) Then
            _Lists.Item(Key.Trim.ToLower).Remove(Item)
        End If
    End Sub
    Public Sub ClearItems(ByVal Key As String)
        If _Lists.ContainsKey(Key.Trim.ToLower) Then
            _Lists.Remove(Key.Trim.ToLower)
        End If
    End Sub
    Public Function ListItemsAsString(ByVal Key As String, Optional ByVal Seperator As String = "|") As String
        Dim Result As New StringBuilder
        For Each Item As String In ListItems(Key)
            ' A separator is added only once the text so far is non-blank, so leading blank items
            ' gain none: items "", "a", "b" give "a|b".
            If Result.ToString.Trim <> "" Then Result.Append(Seperator)
            Result.Append(Item)
        Next
        Return Result.ToString
    End Function
    Public Function ListItems(ByVal Key As String) As List(Of String)
        If _Lists.ContainsKey(Key.Trim.ToLower) Then
            ' The stored list itself is returned, so changes the caller makes to it change this
            ' collection.
            Return _Lists.Item(Key.Trim.ToLower)
        Else
            ' The new empty list for an unknown key is not stored, so adding to it has no effect
            ' here.
            Return New List(Of String)
        End If
    End Function
#End Region
End Class
