Namespace DevEx

    ''' <summary>
    ''' Textform für die Beschriftungsform der Controls
    ''' </summary>
    Public NotInheritable Class Beschriftung

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Verhindert, dass Und-Zeichen im Text als Kurzbefehl ausgewertet werden, damit
        ''' beliebige Texte wortgetreu angezeigt werden
        ''' </summary>
        ''' <param name="Text">Text, der angezeigt werden soll</param>
        ''' <returns>Text mit verdoppelten kaufmännischen Und-Zeichen</returns>
        Public Shared Function Wortgetreu(ByVal Text As String) As String

            ' Nothing and "" both give "".
            If String.IsNullOrEmpty(Text) Then Return ""
            ' "A&B" becomes "A&&B", which is shown as "A&B" instead of underlining B as a
            ' shortcut.
            Return Text.Replace("&", "&&")

        End Function

    End Class

End Namespace
