' Declares a publicly creatable class whose parameterless constructor performs no initialization.
Partial Public Class clsDataLAEA10

    Public Sub New()
    End Sub

End Class
