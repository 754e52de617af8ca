Namespace NORNERIO.MultiBaseCS.Tables
''' <summary>
''' One foreign key: ForeignTableName.ForeignFieldName references
''' PrimaryTableName.PrimaryFieldName. TableVersion can only be set through the constructor.
''' </summary>
Public Class clsConstraint
    Public Property ConstraintName As String = ""
    Public Property ForeignTableName As String = ""
    Public Property ForeignFieldName As String = ""
    Public Property PrimaryTableName As String = ""
    Public Property PrimaryFieldName As String = ""
    Public Property OnUpdateCascade As Boolean = False
    Public Property OnDeleteCascade As Boolean = False

    Private _TableVersion As Integer = 0
    Public ReadOnly Property TableVersion() As Integer
        Get
            Return _TableVersion
        End Get
    End Property

    Public Sub New(ByVal TableVersion As Integer, ByVal ConstraintName As String, ByVal ForeignTableName As String, ByVal ForeignFieldName As String, ByVal PrimaryTableName As String, ByVal PrimaryFieldName As String)
        _TableVersion = TableVersion
        Me.ConstraintName = ConstraintName
        Me.ForeignTableName = ForeignTableName
        Me.ForeignFieldName = ForeignFieldName
        Me.PrimaryTableName = PrimaryTableName
        Me.PrimaryFieldName = PrimaryFieldName
    End Sub
End Class

''' <summary>
''' List of the foreign keys added by the database check. The schema defines none, so the list is
''' empty.
''' </summary>
Public Class clsConstraints
    Private _Constraints As New List(Of clsConstraint)

    Public Sub New()
        _Constraints.Clear()
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to Count - 1.
    ''' </summary>
    Default Public ReadOnly Property Constraint(ByVal Index As Integer) As clsConstraint
        Get
            If Index > Me.Count - 1 Or Index < 0 Then Return Nothing
            Return _Constraints(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _Constraints.Count
        End Get
    End Property
End Class
End Namespace
