' Keeps summary entries keyed by group ID and hands them out in ID_Sort order. Add replaces any
' entry with the same group ID. The default Contains property checks for a group ID given as a
' string. Item sorts all ID_Sort values on each call to find the entry at a zero-based position.
' ID_KBS_Gesamtbewertung is stored separately and is not touched by Add or Clear.
Namespace FFHReport
Class clsFFHSummaryIDs
    Private _SummaryIDs As New Collection 'Collection(Of clsFFHSummaryID)
    Private _IDKBS_Gesamtbewertung As Integer = 0

    Public Property ID_KBS_Gesamtbewertung() As Integer
        Get
            Return _IDKBS_Gesamtbewertung
        End Get
        Set(ByVal value As Integer)
            _IDKBS_Gesamtbewertung = value
        End Set
    End Property

    Public Function Count()
        Return _SummaryIDs.Count
    End Function

    Default Public ReadOnly Property Contains(ByVal Kategorie As String) As Boolean
        Get
            ' Keys are group IDs as strings. For example, Contains("4") is True after Add(4, ...).
            Return _SummaryIDs.Contains(Kategorie)
        End Get
    End Property

    Public ReadOnly Property Item(ByVal Index As Integer) As clsFFHSummaryID
        Get

            Dim i As Integer = 1
            ' For example, ID_Sort values 30, 10, 20 in insertion order give sorter {10,20,30}, so
            ' Item(0) returns the second entry added. With equal ID_Sort values, each matching
            ' position returns the first such entry.
            If Index >= Me.Count Then
                Return Nothing
            End If
            Dim tmp As clsFFHSummaryID = Nothing
            Dim tmp2 As Integer
            Dim sorter(_SummaryIDs.Count - 1) As Integer
            Dim x As Integer
            For x = 1 To _SummaryIDs.Count
                tmp = _SummaryIDs(x)
                sorter(x - 1) = tmp.ID_Sort
            Next
            Array.Sort(sorter)
            tmp2 = sorter(Index)
            Do
                tmp = _SummaryIDs(i)
                i += 1
            Loop While tmp.ID_Sort <> tmp2
            Return tmp
        End Get
    End Property

    Public Function Clear()
        _SummaryIDs.Clear()
        Return True
    End Function

    Public Function Add(ByVal ID_KBSGruppe As Integer, ByVal KBSGruppe As String, ByVal ID_KBS As Integer, ByVal ID_Sort As Integer) As Boolean
        Try
            ' Removing first keeps keys unique. The new entry goes to the end of the collection;
            ' order for Item comes from ID_Sort.
            If _SummaryIDs.Contains(CStr(ID_KBSGruppe)) Then
                _SummaryIDs.Remove(CStr(ID_KBSGruppe))
            End If
            Dim createdSummaryID As New clsFFHSummaryID()
            With createdSummaryID
                .ID_KBS = ID_KBS
                .ID_Sort = ID_Sort
                .KBSGruppe = KBSGruppe
                .ID_KBSGruppe = ID_KBSGruppe
            End With
            _SummaryIDs.Add(createdSummaryID, ID_KBSGruppe)
            Return True
        Catch ex As Exception
            ' Any error gives False instead of being thrown.
            Return False
        End Try
    End Function
End Class
End Namespace
