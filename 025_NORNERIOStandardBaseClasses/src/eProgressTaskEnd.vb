''' <summary>
''' Warum ein Vorgang beendet wird
''' </summary>
Public Enum eProgressTaskEnd As Integer

    ' Regulär beendet
    Finished = 0

    ' Mit dem umgebenden Vorgang beendet, während er noch lief
    Abandoned = 1

    ' Beim Abräumen beendet, ohne reguläres Finish
    Discarded = 2

End Enum
