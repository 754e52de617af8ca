' Holds one list entry's value, texts, image and tag as settable properties, with no validation.
Namespace DevEx
Public Class ListItem
    Public Property Value As Object
    Public Property DisplayText As String
    Public Property ShortText As String
    Public Property Tag As Object
    Public Property LongText As String
    Public Property Image As System.Drawing.Image
    Public Sub New()
    End Sub
    Public Sub New(value As Object, displayText As String)
        Me.Value = value
        Me.DisplayText = displayText
    End Sub
    Public Sub New(shortText As String)
        Me.ShortText = shortText
    End Sub
    ''' <summary>
    ''' Returns ShortText only, so an item built with the value and display-text constructor returns
    ''' Nothing here.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.ShortText
    End Function
End Class
End Namespace
