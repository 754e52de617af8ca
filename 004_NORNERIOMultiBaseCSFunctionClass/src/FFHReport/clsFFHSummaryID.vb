' Holds one summary entry: its group ID and name, an ID_KBS and the sort position ID_Sort.
' clsFFHSummaryIDs creates these in Add, keys them by group ID and hands them out in ascending
' ID_Sort order.
Namespace FFHReport
Class clsFFHSummaryID
    Private _IDKBS As Integer = 0
    Private _KBSGruppe As String = ""
    Private _IDSort As Integer = 0
    Private _IDKBSGruppe As Integer = 0

    Public Property ID_KBS() As Integer
        Get
            Return _IDKBS
        End Get
        Set(ByVal value As Integer)
            _IDKBS = value
        End Set
    End Property

    Public Property ID_KBSGruppe() As Integer
        Get
            Return _IDKBSGruppe
        End Get
        Set(ByVal value As Integer)
            _IDKBSGruppe = value
        End Set
    End Property

    Public Property ID_Sort() As Integer
        Get
            Return _IDSort
        End Get
        Set(ByVal value As Integer)
            _IDSort = value
        End Set
    End Property

    Public Property KBSGruppe() As String
        Get
            Return _KBSGruppe
        End Get
        Set(ByVal value As String)
            _KBSGruppe = value
        End Set
    End Property
End Class
End Namespace
