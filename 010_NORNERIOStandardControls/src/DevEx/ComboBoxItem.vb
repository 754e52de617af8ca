' Pairs any value with the text shown for it; ToString returns that text, so a combo box lists
' DisplayText, not Value.
Namespace DevEx
Public Class ComboBoxItem
    Public Property Value As Object
    Public Property DisplayText As String
    Public Sub New(value As Object, displayText As String)
        Me.Value = value
        Me.DisplayText = displayText
    End Sub
    Public Overrides Function ToString() As String
        Return Me.DisplayText
    End Function
End Class
End Namespace
