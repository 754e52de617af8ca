''' <summary>
''' Textfeld mit Suchliste über eine DataTable: die Arbeit macht FilterTextBoxStyle,
''' unter diesem Namen rufen die Formulare es auf.
''' </summary>
Public Class FilterTextBox
    Inherits FilterTextBoxStyle
End Class
