' Keeps three sorted string-to-string tables in memory and clears them, either all at once or only
' the entries of one data type. Keys are expected to begin with the type name and an underscore,
' which is how ClearData picks out one type's entries in every table.
Option Explicit On
Option Strict Off

Partial Public Class clsMemoryData
    '********************
    '*  Datenspeicher   *
    '********************
    Private _DataTable As New SortedList(Of String, String)
    Private _DataTable_Description As New SortedList(Of String, String)
    Private _DataTable_BirdBase As New SortedList(Of String, String)

    Public Property Application As clsApplication

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub
    Public Sub ClearData(Optional MemoryDataType As eMemoryDataType = Nothing)
        ' Omitting the argument empties all three tables outright and skips the prefix loops.
        If MemoryDataType = Nothing Then
            If Me._DataTable IsNot Nothing Then
                Me._DataTable.Clear()
            End If

            If Me._DataTable_Description IsNot Nothing Then
                Me._DataTable_Description.Clear()
            End If

            If Me._DataTable_BirdBase IsNot Nothing Then
                Me._DataTable_BirdBase.Clear()
            End If
        Else
            ' Walks backwards so RemoveAt never shifts an entry that is still to be checked. The
            ' underscore in the prefix matters: clearing a type named Foo removes Foo_1 but keeps
            ' FooBar_1.
            For i = _DataTable.Count - 1 To 0 Step -1
                'Nur den spezifischen Typ löschen:
                If _DataTable.Keys(i).ToString.StartsWith(MemoryDataType.ToString & "_") Then
                    _DataTable.RemoveAt(i)
                End If
            Next

            For i = _DataTable_Description.Count - 1 To 0 Step -1
                'Nur den spezifischen Typ löschen:
                If _DataTable_Description.Keys(i).ToString.StartsWith(MemoryDataType.ToString & "_") Then
                    _DataTable_Description.RemoveAt(i)
                End If
            Next

            For i = _DataTable_BirdBase.Count - 1 To 0 Step -1
                'Nur den spezifischen Typ löschen:
                If _DataTable_BirdBase.Keys(i).ToString.StartsWith(MemoryDataType.ToString & "_") Then
                    _DataTable_BirdBase.RemoveAt(i)
                End If
            Next
        End If
    End Sub

End Class
