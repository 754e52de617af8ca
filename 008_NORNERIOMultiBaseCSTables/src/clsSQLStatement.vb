' Describes one SQL statement, tied to a table version and optionally to a table and a single
' database system. WorkTime places it in one of four phases around the table-structure and
' special-function steps, and defaults to the last phase. The second constructor differs from the
' first only by also setting TableName, which otherwise stays empty.
Namespace NORNERIO.MultiBaseCS.Tables
Public Class clsSQLStatement

    Public Property DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = DBMSTables.Any
    Public Property SQLStatement As String = ""

    Public Property TableName As String = ""

    ''' <summary>
    ''' The values run from 1 to 4, in the order of the phases: before and after table structure,
    ''' then before and after special functions.
    ''' </summary>
    Public Enum eWorkTime
        BeforeTableStructure = 1
        AfterTableStructure = 2
        BeforeSpecialFunctions = 3
        AfterSpecialFunctions = 4
    End Enum

    Public Property WorkTime As eWorkTime = eWorkTime.AfterSpecialFunctions


    Private _TableVersion As Integer = 0
    Public ReadOnly Property TableVersion() As Integer
        Get
            Return _TableVersion
        End Get
    End Property

    Public Sub New(ByVal TableVersion As Integer, ByVal SQLStatement As String, Optional ByVal DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = DBMSTables.Any)
        _TableVersion = TableVersion
        Me.SQLStatement = SQLStatement
        Me.DBMS = DBMS
    End Sub
    Public Sub New(ByVal TableVersion As Integer, ByVal SQLStatement As String, ByVal TableName As String, Optional ByVal DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = DBMSTables.Any)
        _TableVersion = TableVersion
        Me.SQLStatement = SQLStatement
        Me.TableName = TableName
        Me.DBMS = DBMS
    End Sub

End Class
End Namespace
