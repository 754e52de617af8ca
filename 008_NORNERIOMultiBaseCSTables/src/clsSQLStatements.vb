Namespace NORNERIO.MultiBaseCS.Tables
''' <summary>
''' List of the SQL statements run by the database check, each with its table version, DBMS and
''' work time. The schema defines no statements, so the list is empty.
''' </summary>
Public Class clsSQLStatements
    Private _SQLStatements As New List(Of clsSQLStatement)

    Public Sub New()
        _SQLStatements.Clear()
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to Count - 1.
    ''' </summary>
    Default Public ReadOnly Property SQLStatement(ByVal Index As Integer) As clsSQLStatement
        Get
            If Index > Me.Count - 1 Or Index < 0 Then Return Nothing
            Return _SQLStatements(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _SQLStatements.Count
        End Get
    End Property
End Class
End Namespace
