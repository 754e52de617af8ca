''' <summary>
''' A list of field names in the order they were added. Item and Count read it by a 0-based index,
''' Collection hands it out as a VB Collection and SortedCollection as a new, sorted copy.
''' </summary>
Public Class clsCollection

    Private ReadOnly _Items As New List(Of String)

    ''' <summary>The entry at the 0-based index.</summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As String
        Get
            Return _Items(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _Items.Count
        End Get
    End Property

    ''' <summary>The entries in the order they were added, as a new VB Collection.</summary>
    Public ReadOnly Property Collection() As Collection
        Get
            Dim ReturnValue As New Collection
            For Each Value As String In _Items
                ReturnValue.Add(Value)
            Next
            Return ReturnValue
        End Get
    End Property

    ''' <summary>The entries sorted, as a new VB Collection; changes to it do not reach this list.</summary>
    Public ReadOnly Property SortedCollection() As Collection
        Get
            Dim Sorted As New List(Of String)(_Items)
            Sorted.Sort(StringComparer.CurrentCulture)
            Dim ReturnValue As New Collection
            For Each Value As String In Sorted
                ReturnValue.Add(Value)
            Next
            Return ReturnValue
        End Get
    End Property

    Public Sub Clear()
        _Items.Clear()
    End Sub

    Public Sub AddItemToCollection(ByVal Value As String)
        _Items.Add(Value)
    End Sub

    ''' <summary>
    ''' Adds every entry of Values split at Separator, trimmed. Empty entries (e.g. after a
    ''' trailing separator) are skipped.
    ''' </summary>
    Public Sub AddItemsToCollection(ByVal Values As String, ByVal Separator As String)
        If String.IsNullOrEmpty(Values) Then Return
        For Each Value As String In Values.Split(New String() {Separator}, StringSplitOptions.None)
            If Value.Trim.Length = 0 Then Continue For
            _Items.Add(Value.Trim)
        Next
    End Sub

    ''' <summary>Removes the first entry equal to Value.</summary>
    Public Sub RemoveItemFromCollection(ByVal Value As String)
        _Items.Remove(Value)
    End Sub

    ''' <summary>Whether an entry equals Value exactly (case-sensitive).</summary>
    Public Function Contains(ByVal Value As String) As Boolean
        Return _Items.Contains(Value)
    End Function

End Class
