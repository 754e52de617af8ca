''' <summary>
''' Pairs a Value string with its Description text.
''' </summary>
Public Class clsLegendeItem
    Public Property Value As String
    Public Property Description As String


End Class
