Namespace NORNERIO.MultiBaseCS.Tables
''' <summary>
''' One database object that a later table version no longer has and that the database check
''' removes. Name is the object's name (for a field the field name, for an index the indexed
''' field), TableName the table it belongs to. TableVersion can only be set through the
''' constructor; 0 means the object is removed on every check.
''' </summary>
Public Class clsDeletedObject

    Public Enum eType
        Table = 1
        Field = 2
        Index = 3
        Constraint = 4
        Trigger = 5
        View = 6
        TriggerThenSplittFunction = 7
        StoredProcedure = 8
    End Enum

    ''' <summary>
    ''' The phase of the check in which the object is removed. The reference database check names
    ''' the same three phases differently: BeforeTableStrukture = BeforeCreate (before the tables
    ''' are created), BeforeCheckIndexes = AfterCreate (after the tables, before the indexes),
    ''' EndCheck = AfterIndexCreate (after the indexes).
    ''' </summary>
    Public Enum eWorkTime
        BeforeCreate = 1
        AfterCreate = 2
        AfterIndexCreate = 3
        BeforeTableStrukture = BeforeCreate
        BeforeCheckIndexes = AfterCreate
        EndCheck = AfterIndexCreate
    End Enum

    Public Property Type As eType = eType.Table
    Public Property Name As String = ""
    Public Property TableName As String = ""
    Public Property DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = DBMSTables.Any
    Public Property WorkTime As eWorkTime = eWorkTime.AfterCreate

    Private _TableVersion As Integer = 0
    Public ReadOnly Property TableVersion() As Integer
        Get
            Return _TableVersion
        End Get
    End Property

    Public Sub New(ByVal TableVersion As Integer, ByVal Type As eType, ByVal Name As String, ByVal TableName As String, ByVal WorkTime As eWorkTime, Optional ByVal DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = DBMSTables.Any)
        _TableVersion = TableVersion
        Me.Type = Type
        Me.Name = Name
        Me.TableName = TableName
        Me.WorkTime = WorkTime
        Me.DBMS = DBMS
    End Sub
End Class

''' <summary>
''' List of the objects the database check removes. The schema names none, so the list is empty.
''' </summary>
Public Class clsDeletedObjects
    Private _DeletedObjects As New List(Of clsDeletedObject)

    Public Sub New()
        _DeletedObjects.Clear()
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to Count - 1.
    ''' </summary>
    Default Public ReadOnly Property DeletedObject(ByVal Index As Integer) As clsDeletedObject
        Get
            If Index > Me.Count - 1 Or Index < 0 Then Return Nothing
            Return _DeletedObjects(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _DeletedObjects.Count
        End Get
    End Property
End Class
End Namespace
