Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components

    ' Members the callers in 002 (NORNERIO.MultiBaseCS.BaseClasses) use on clsAccess.
    Partial Public Class clsAccess

        Private _LastQueryError As Exception = Nothing

        ''' <summary>The error of the last failed query (Nothing when none).</summary>
        Public ReadOnly Property LastQueryError() As Exception
            Get
                Return _LastQueryError
            End Get
        End Property

        Public Sub ResetLastQueryError()
            _LastQueryError = Nothing
        End Sub

        ''' <summary>Replaces the type placeholders (#Bit#) of a DDL statement by the type of the DBMS.</summary>
        Public Function ReplaceDataTypes(ByVal SQL As String, ByVal DBMS As eDBMS) As String
            If SQL Is Nothing Then Return SQL
            Return System.Text.RegularExpressions.Regex.Replace(SQL, "#Bit#", GetSQLDataType(GetType(Boolean), DBMS), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

        Public Function ConnectDatabase(ByVal FileName As String, ByVal Password As String, ByVal SetOracleToCI As Boolean, ByVal UseOLEDB As Boolean) As Object
            Return ConnectDataBase_File(FileName, Password, SetOracleToCI, UseOLEDB)
        End Function

    End Class

End Namespace
