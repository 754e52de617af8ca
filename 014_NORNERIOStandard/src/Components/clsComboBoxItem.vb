Namespace Components
''' <summary>
''' Implementiert Objekte zur einfachen Bildung von ComboBox-Einträgen.
''' </summary>
Public Class clsComboBoxItem
    ''' <summary>
    ''' clsComboBoxItems binds to DisplayText and Value by name, so renaming either breaks combo box
    ''' binding.
    ''' </summary>
    Public Property DisplayText As String = ""
    Public Property Value As Object = Nothing
    ''' <summary>
    ''' Erzeugt ein neues clsComboBoxItem-Objekt mit Anzeigetext und Wert.
    ''' </summary>
    ''' <param name="DisplayText">Angezeigter Text des Eintrags.</param>
    ''' <param name="Value">Wert des Eintrags.</param>
    Public Sub New(ByVal DisplayText As String, ByVal Value As Object)
        Me.DisplayText = DisplayText
        Me.Value = Value
    End Sub

End Class
End Namespace
