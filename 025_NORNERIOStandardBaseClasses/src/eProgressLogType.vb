''' <summary>
''' Welche Art Meldung ein Vorgang ins Log schreibt
''' </summary>
Public Enum eProgressLogType As Integer
    ''' <summary>
    ''' Numbering starts at 1, so 0 is no defined type.
    ''' </summary>
    eInfo = 1
    eError = 2
    eWarning = 3
End Enum
