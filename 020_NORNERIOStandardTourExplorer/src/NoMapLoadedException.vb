''' <summary>
''' Exception for when no map has been chosen yet, with a default or custom message.
''' </summary>
Public Class NoMapLoadedException
    Inherits ApplicationException

    Public Sub New()
        ' MyClass binds to this class's own overload, supplying the fixed German default message.
        MyClass.New("Es wurde noch keine Karte gewählt.")
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
