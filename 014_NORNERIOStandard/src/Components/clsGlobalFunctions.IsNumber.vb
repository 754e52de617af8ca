Namespace Components

Partial Public Class clsGlobalFunctions

    ''' <summary>
    ''' The callers in this part ask this class for IsNumber; the check itself is BaseClasses'.
    ''' </summary>
    Public Shared Function IsNumber(ByVal oObject As Object) As Boolean
        Return NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oObject)
    End Function

End Class

End Namespace
