' Stand-in for Oracle.ManagedDataAccess, written from this repository's callers: provider-specific types and members.
Imports System.Data
Imports System.Data.Common

Namespace Oracle.ManagedDataAccess.Client

    ''' <summary>
    ''' Adds the provider-specific members that callers use. A short OracleDbType enum, whose setter
    ''' on OracleParameter also sets the generic DbType, stands in for the library's longer one.
    ''' BindByName and ArrayBindCount on commands are only stored, since no command ever runs. There
    ''' is a reader type nothing creates, and a connection-string builder over fixed key names.
    ''' </summary>
    Public Enum OracleDbType
        Blob = 102
        Clob = 105
        [Date] = 106
        [Decimal] = 107
        Int16 = 111
        Int64 = 113
        NVarchar2 = 119
        Varchar2 = 126
    End Enum

    Partial Public Class OracleParameter
        Private _OracleDbType As OracleDbType = OracleDbType.Varchar2
        Public Sub New(parameterName As String, type As OracleDbType)
            Me.ParameterName = parameterName
            Me.OracleDbType = type
        End Sub
        Public Property OracleDbType As OracleDbType
            Get
                Return _OracleDbType
            End Get
            Set(value As OracleDbType)
                _OracleDbType = value
                Select Case value
                    Case OracleDbType.Blob : DbType = DbType.Binary
                    Case OracleDbType.Date : DbType = DbType.DateTime
                    Case OracleDbType.Decimal : DbType = DbType.Decimal
                    Case OracleDbType.Int16 : DbType = DbType.Int16
                    Case OracleDbType.Int64 : DbType = DbType.Int64
                    Case Else : DbType = DbType.String
                End Select
            End Set
        End Property
    End Class

    Partial Public Class OracleParameterCollection
        Public Overloads Function Add(parameterName As String, type As OracleDbType) As OracleParameter
            Return Add(New OracleParameter(parameterName, type))
        End Function
    End Class

    Partial Public Class OracleCommand
        Public Property BindByName As Boolean
        Public Property ArrayBindCount As Integer
        Public Shadows Function ExecuteReader() As OracleDataReader
            Return CType(MyBase.ExecuteReader(), OracleDataReader)
        End Function
    End Class

    ''' <summary>Reader type; never produced, because no Oracle connection opens here.</summary>
    Public MustInherit Class OracleDataReader
        Inherits DbDataReader
    End Class

    Public Class OracleConnectionStringBuilder
        Inherits DbConnectionStringBuilder
        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub
        Private Function GetPart(key As String) As String
            Dim v As Object = Nothing
            If TryGetValue(key, v) Then Return CStr(v)
            Return ""
        End Function
        Public Property DataSource As String
            Get
                Return GetPart("Data Source")
            End Get
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property
        Public Property UserID As String
            Get
                Return GetPart("User Id")
            End Get
            Set(value As String)
                Me("User Id") = value
            End Set
        End Property
        Public Property Password As String
            Get
                Return GetPart("Password")
            End Get
            Set(value As String)
                Me("Password") = value
            End Set
        End Property
        Public Property Pooling As Boolean
            Get
                Dim s As String = GetPart("Pooling")
                Return s = "" OrElse String.Equals(s, "true", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(value As Boolean)
                Me("Pooling") = value.ToString()
            End Set
        End Property
    End Class

End Namespace
