Namespace Components

    ''' <summary>
    ''' Activation keys are issued by the licence server only; this program makes none, so both steps refuse.
    ''' </summary>
    Friend Class clsActivation

        Public Function SecureHash(ByVal Text As String) As String
            Throw New NotSupportedException("Activation keys are issued by the licence server only.")
        End Function

        Public Function ProgCodeProf(ByVal Hash As String) As String
            Throw New NotSupportedException("Activation keys are issued by the licence server only.")
        End Function

    End Class

End Namespace
