' Stand-in for System.Data.SqlServerCe, written from this repository's callers: the SQL Server Compact engine does not run here, so no database file can be created.
Namespace System.Data.SqlServerCe

    Public Class SqlCeEngine
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            LocalConnectionString = connectionString
        End Sub
        Public Property LocalConnectionString As String = ""
        Public Sub CreateDatabase()
            Throw New SqlCeException("SQL Server Compact is not available on this machine; the database '" & LocalConnectionString & "' cannot be created.")
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace System.Data.SqlServerCe

    ''' <summary>Reader type; never produced, because no SQL Server Compact connection opens here.</summary>
    Public MustInherit Class SqlCeDataReader
        Inherits Global.System.Data.Common.DbDataReader
    End Class

    Partial Public Class SqlCeCommand
        Public Shadows Function ExecuteReader() As SqlCeDataReader
            Return CType(MyBase.ExecuteReader(), SqlCeDataReader)
        End Function
    End Class

End Namespace
