''' <summary>
''' IsNumber and CDbl_DE stand in 025 (BaseClasses) and again in 014/002's clsGlobalFunctions; files that import
''' both classes find them here first, handed on to 025's.
''' </summary>
Public Module modGlobalFunctions

    Public Function IsNumber(ByVal oObject As Object) As Boolean
        Return NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oObject)
    End Function

    Public Function CDbl_DE(ByVal Value As Object) As Double
        Return NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Value)
    End Function

End Module
