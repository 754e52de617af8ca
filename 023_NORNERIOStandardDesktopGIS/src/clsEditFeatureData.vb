''' <summary>
''' Collects pending attribute edits per record index, each as a dictionary from field name to new
''' value. AddEditValue creates the entry or updates it, and a later value for the same field
''' replaces the earlier one. The indexer returns the stored dictionary for a known index, so
''' changes to it persist. EditRecords returns a separate snapshot list of the indices.
''' </summary>
Public Class clsEditFeatureData

    Private _EditRecords As New Dictionary(Of Integer, Dictionary(Of String, Object))

    Public ReadOnly Property EditRecords() As List(Of Integer)
        Get
            Dim Liste As New List(Of Integer)
            For Each key As Integer In _EditRecords.Keys
                Liste.Add(key)
            Next
            Return Liste
        End Get
    End Property

    Default Public ReadOnly Property EditRecord(ByVal Index As Integer) As Dictionary(Of String, Object)
        Get
            If Not _EditRecords.ContainsKey(Index) Then
                ' For an unknown index, this empty dictionary is not stored, so anything added to
                ' it is lost.
                Return New Dictionary(Of String, Object)
            Else
                Return _EditRecords(Index)
            End If
        End Get
    End Property

    Public Sub Clear()
        _EditRecords.Clear()
    End Sub

    Public Sub Remove(ByVal Index As Integer)
        If _EditRecords.ContainsKey(Index) Then
            _EditRecords.Remove(Index)
        End If
    End Sub

    Public Sub AddEditValue(ByVal Index As Integer, ByVal FieldName As String, ByVal NewValue As String)
        ' Any exception is caught and ignored, so the caller gets no sign that an add failed.
        Try
            Dim Liste As Dictionary(Of String, Object)
            If _EditRecords.ContainsKey(Index) Then
                Liste = _EditRecords(Index)
                _EditRecords.Remove(Index)
            Else
                Liste = New Dictionary(Of String, Object)
            End If
            If Liste.ContainsKey(FieldName) Then Liste.Remove(FieldName)
            Liste.Add(FieldName, NewValue)
            _EditRecords.Add(Index, Liste)
        Catch ex As Exception

        End Try
    End Sub

End Class
