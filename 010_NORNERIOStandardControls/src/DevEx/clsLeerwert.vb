Namespace DevEx

    ''' <summary>
    ''' Kontrolle von Leerwerten in Feldsammlungen und deren Anzeigesteuerelementen
    ''' </summary>
    Friend NotInheritable Class clsLeerwert

        Private Sub New()
        End Sub

#Region "Ähnlichkeitsprüfung"

        ''' <summary>
        ''' Prüft ob die Angabe dem Leerwert ähnelt
        ''' </summary>
        ''' <param name="Wert">Einzugebender Wert</param>
        ''' <param name="Leerwert">Leerwert</param>
        ''' <returns><c>True</c>, falls der Wert leer ist oder dem Leerwert entspricht, <c>False</c> in allen anderen Fällen</returns>
        Public Shared Function IstGleich(ByVal Wert As String, _
                                         ByVal Leerwert As String) As Boolean

            ' Nothing is treated as "".
            If Wert Is Nothing Then Wert = ""
            If Leerwert Is Nothing Then Leerwert = ""

            'Leerwert
            If Wert.Trim = "" Then Return True

            'Schlüsselvergleich oder Zeichenfolgenvergleich
            Dim gWert As Guid
            Dim gLeerwert As Guid
            ' GUIDs are compared by value, so different spellings of the same GUID count as equal,
            ' for example with or without braces or in another letter case. A blank Wert counts as
            ' empty whatever Leerwert is.
            If Guid.TryParse(Wert.Trim, gWert) AndAlso Guid.TryParse(Leerwert.Trim, gLeerwert) Then

                Return gWert = gLeerwert

            Else

                ' Otherwise the comparison is trimmed and ignores case. For example, " Keine "
                ' equals "keine".
                Return String.Equals(Wert.Trim, _
                                     Leerwert.Trim, _
                                     StringComparison.OrdinalIgnoreCase)

            End If

        End Function

#End Region

    End Class

End Namespace
