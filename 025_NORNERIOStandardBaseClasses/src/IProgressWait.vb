''' <summary>
''' Sicht des Arbeitslaufs auf einen Warte-Moment
''' </summary>
Public Interface IProgressWait
    Inherits IDisposable

    Property InfoText As String

    ''' <summary>
    ''' Sinks receive no end per wait, only AllWaitsEnded.
    ''' </summary>
    Sub Finish()

End Interface
