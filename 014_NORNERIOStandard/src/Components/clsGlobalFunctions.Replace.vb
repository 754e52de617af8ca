Namespace Components

Partial Public Class clsGlobalFunctions

    ''' <summary>
    ''' The StringBuilder overload of Replace hides VB's Replace inside this class; string calls hand on to it.
    ''' </summary>
    Public Shared Function Replace(Expression As String, Find As String, Replacement As String, Optional Start As Integer = 1, Optional Count As Integer = -1, Optional Compare As CompareMethod = CompareMethod.Binary) As String
        Return Strings.Replace(Expression, Find, Replacement, Start, Count, Compare)
    End Function

End Class

End Namespace
