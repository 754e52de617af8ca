Imports NORNERIO.Standard.BaseClasses

Namespace Components

    ' Members the callers in 002 (NORNERIO.MultiBaseCS.BaseClasses) use on clsGlobalFunctions.
    Partial Public Class clsGlobalFunctions

        ''' <summary>A Boolean as SQL literal for the DBMS of the connection (Access: -1/0, others 1/0).</summary>
        Public Shared Function FormatBoolean(ByVal Value As Boolean, ByVal Connection As Object) As String
            If Not Value Then Return "0"
            If TypeOf Connection Is System.Data.OleDb.OleDbConnection AndAlso DBMS(Connection) = Enums.eDBMS.eAccess Then
                Return "-1"
            End If
            Return "1"
        End Function

    End Class

End Namespace
