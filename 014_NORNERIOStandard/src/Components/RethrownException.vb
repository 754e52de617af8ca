Namespace Components

    ''' <summary>
    ''' Carries an exception caught in the access layer on to the caller, keeping its message and the original as InnerException.
    ''' </summary>
    Public Class RethrownException
        Inherits Exception

        Public Sub New(ByVal Inner As Exception)
            MyBase.New(Inner.Message, Inner)
        End Sub

    End Class

End Namespace
