Partial Public Class clsGlobalFunctions

    ''' <summary>True when the text exceeds the 4000 characters an Oracle text column takes.</summary>
    Public Shared Function IsOracleTextZuLang(Text As String) As Boolean
        Return Text IsNot Nothing AndAlso Text.Length > 4000
    End Function

End Class
