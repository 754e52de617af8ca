''' <summary>
''' Declares an empty class named GroupBox that adds no members of its own.
''' </summary>
Public Class GroupBox

End Class
