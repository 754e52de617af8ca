' Stand-in for System.Data.SqlServerCe, written from this repository's callers (part 015: parameters by name, type and size).
Imports System.Data

Namespace System.Data.SqlServerCe

    Partial Public Class SqlCeParameterCollection
        ''' <summary>Adds a parameter with its name, type and size; the value is set afterwards.</summary>
        Public Overloads Function Add(parameterName As String, dbType As SqlDbType, size As Integer) As SqlCeParameter
            Dim p As New SqlCeParameter(parameterName, Nothing) With {.Size = size}
            p.DbType = If(dbType = SqlDbType.Image OrElse dbType = SqlDbType.VarBinary, Global.System.Data.DbType.Binary, Global.System.Data.DbType.Object)
            Return Add(p)
        End Function
    End Class

End Namespace
