''' <summary>
''' Holds clsLegendeItem entries sorted by their string key; callers add and remove entries through
''' the returned list.
''' </summary>
Public Class clsLegendeGroup
    Private _Items As New SortedList(Of String, clsLegendeItem)
    Public ReadOnly Property Items As SortedList(Of String, clsLegendeItem)
        Get
            Return _Items
        End Get

    End Property

End Class
