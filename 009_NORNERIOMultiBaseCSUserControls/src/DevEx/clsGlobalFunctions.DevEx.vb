Namespace DevEx

    ''' <summary>
    ''' The DevEx files import both NORNERIO.Standard.Components and NORNERIO.MultiBaseCS.BaseClasses (and some
    ''' NORNERIO.Standard.BaseClasses), which each hold a clsGlobalFunctions. The name found first, here in their own
    ''' namespace, is the MultiBaseCS one, which inherits the Standard helpers.
    ''' </summary>
    Public Class clsGlobalFunctions
        Inherits NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
    End Class

    ''' <summary>
    ''' IsNumber stands in both imported clsGlobalFunctions (Standard.Components hands on to Standard.BaseClasses).
    ''' </summary>
    Friend Module modGlobalFunctions
        Public Function IsNumber(ByVal oObject As Object) As Boolean
            Return NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oObject)
        End Function
    End Module

End Namespace
