Partial Public Class clsPDFMaps

    ''' <summary>Why the last GetDocument_* made no map (the message of the missing extent or items), "" when none.</summary>
    Public Property Hinderungsgrund As String = ""

    ''' <summary>Background map requests of the last GetDocument_* the map service (web tiles or WMS) did not deliver.</summary>
    Public Property FehlendeKacheln As Integer = 0

End Class
