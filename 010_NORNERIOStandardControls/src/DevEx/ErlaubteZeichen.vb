Namespace DevEx

    ''' <summary>
    ''' Kontrollierte Zeichenfolgen in Eingabefeldern und Zeichentasten
    ''' </summary>
    Friend NotInheritable Class ErlaubteZeichen

#Region "Inhalte"

        ''' <summary>
        ''' Unterstützte Zeichen in Zahlen: Ziffern, Komma, Punkt und Minuszeichen.
        ''' Keine Buchstaben, keine wissenschaftliche Schreibweise
        ''' </summary>
        Private Const ZiffernUndZahlzeichen As String = "0123456789,.-"

        ''' <summary>
        ''' Typografisches Anführungszeichen unten: „
        ''' </summary>
        Private Const AnfZu As Char = "„"c

        ''' <summary>
        ''' Typografisches Anführungszeichen oben: “
        ''' </summary>
        Private Const AnfAuf As Char = ChrW(&H201C)

        ''' <summary>
        ''' Hinweis zum Ausschluss einer zusätzlichen Kommazahlentrennung
        ''' </summary>
        Friend Const HinweisTrennzeichen As String = "Eine Zahl hat höchstens ein Komma."

        ''' <summary>
        ''' Hinweis zum Ausschluss des Vorzeichens in falscher Position
        ''' </summary>
        Friend Const HinweisMinus As String = "Das Minuszeichen gehört an den Anfang der Zahl."

#End Region

        Private Sub New()
        End Sub

#Region "Prüfung"

        ''' <summary>
        ''' Prüft den angegebenen Text auf erlaubte Zeichen und – falls gewünscht –
        ''' auf eine gültige Zahlform
        ''' </summary>
        ''' <param name="Text">Text, der auf Fremdzeichen geprüft wird</param>
        ''' <param name="AllowedChars">Konfigurierte Zeichen, die erlaubt sind</param>
        ''' <param name="IsCheckForNumericFormat">Flag zur Prüfung, ob Eingabe als Zahl nutzbar ist</param>
        ''' <returns>Hinweis auf Fremdzeichen oder die leere Zeichenkette, wenn nur erlaubte Zeichen benutzt wurden</returns>
        Friend Shared Function Pruefen(ByVal Text As String, _
                                       ByVal AllowedChars As String, _
                                       ByVal IsCheckForNumericFormat As Boolean) As String

            ' Empty text always passes. AllowedChars is not inspected in that case.
            If String.IsNullOrEmpty(Text) Then Return ""

            ' Prüfung auf Fremdzeichen
            If AllowedChars.Trim <> "" Then
                For Each oZeichen As Char In Text
                    ' The first rejected character determines the message. Later characters are
                    ' not checked.
                    If Not IstErlaubt(oZeichen, AllowedChars) Then Return Hinweis(oZeichen, AllowedChars)
                Next oZeichen
            End If

            ' Prüfung auf zusätzliches Nachkommazahlentrennzeichen und Minuszeichen in falscher Position
            If IsCheckForNumericFormat Then
                ' Dot and comma are counted together. "1.234,5" is rejected because it has two
                ' separators.
                If Text.Count(Function(c As Char) c = "."c OrElse c = ","c) > 1 Then Return HinweisTrennzeichen
                ' A minus is only allowed at position 0. "-5" passes, while "5-" and "--5" are
                ' rejected.
                If Text.LastIndexOf("-"c) > 0 Then Return HinweisMinus
            End If

            Return ""

        End Function

        ''' <summary>
        ''' Prüft, ob das Zeichen nach den eingelieferten erlaubten Zeichen erlaubt ist
        ''' </summary>
        ''' <param name="Zeichen">Anzuschlagender Buchstabe</param>
        ''' <param name="AllowedChars">Konfigurierte Zeichen, die erlaubt sind</param>
        ''' <returns><c>True</c>, wenn das Zeichen erlaubt ist, sonst <c>False</c></returns>
        Friend Shared Function IstErlaubt(ByVal Zeichen As Char, _
                                          ByVal AllowedChars As String) As Boolean

            ' A blank list means no restriction. AllowedChars must not be Nothing, since Trim is
            ' called on it.
            If AllowedChars.Trim = "" Then Return True

            ' The comparison ignores case, so "abc" also allows "A".
            Return AllowedChars.ToLower.Contains(Char.ToLower(Zeichen))

        End Function

        ''' <summary>
        ''' Liefert den Kurzhinweis, welches Zeichen abgewiesen wurde
        ''' </summary>
        ''' <param name="Zeichen">Anzuschlagender Buchstabe</param>
        ''' <param name="AllowedChars">Konfigurierte Zeichen, die erlaubt sind</param>
        ''' <returns>Kurzhinweis auf Fehlschlag</returns>
        Friend Shared Function Hinweis(ByVal Zeichen As Char, _
                                       ByVal AllowedChars As String) As String

            Dim sHinweis As String = "Das "
            ' Whitespace is named as a word, because a quoted blank would be invisible in the
            ' message.
            sHinweis &= If(Char.IsWhiteSpace(Zeichen), "Leerzeichen", "Zeichen " & AnfZu & Zeichen & AnfAuf)
            sHinweis &= " ist hier nicht erlaubt"

            Dim sErlaubteZeichenbeschreibung As String = Beschreibung(AllowedChars)
            sHinweis &= If(sErlaubteZeichenbeschreibung = "", ".", ": " & sErlaubteZeichenbeschreibung & ".")

            Return sHinweis

        End Function

        ''' <summary>
        ''' Liefert den Hinweis, warum ein angeschlagenes Zeichen abgewiesen wird
        ''' </summary>
        ''' <param name="Zeichen">Anzuschlagender Buchstabe</param>
        ''' <param name="AllowedChars">Konfigurierte Zeichen, die erlaubt sind</param>
        ''' <returns>Hinweis auf Fehler</returns>
        Friend Shared Function HinweisZuTaste(ByVal Zeichen As Char, _
                                              ByVal AllowedChars As String) As String

            ' The order matters. If the key itself is allowed, the rejection must come from the
            ' number form: a minus means the wrong position, anything else means an extra
            ' separator. Only call this for keys that were rejected.
            If Not IstErlaubt(Zeichen, AllowedChars) Then Return Hinweis(Zeichen, AllowedChars)
            If Zeichen = "-"c Then Return HinweisMinus

            Return HinweisTrennzeichen

        End Function

        ''' <summary>
        ''' Liefert eine kurze Beschreibung zu den in einem Feld erlaubten Zeichen
        ''' </summary>
        ''' <param name="AllowedChars">Konfigurierte Zeichen, die erlaubt sind</param>
        ''' <returns>Beschreibung der erlaubten Zahlform; sonst leerer Text</returns>
        Private Shared Function Beschreibung(ByVal AllowedChars As String) As String

            ' Only pure number sets get a description: at least one digit and nothing outside
            ' ZiffernUndZahlzeichen.
            If Not AllowedChars.Any(Function(c As Char) Char.IsDigit(c)) Then Return ""
            If AllowedChars.Any(Function(c As Char) Not (ZiffernUndZahlzeichen.Contains(c))) Then Return ""

            Dim bKommaZulaessig As Boolean = AllowedChars.Contains(","c)
            Dim bMinusZulaessig As Boolean = AllowedChars.Contains("-"c)

            'sonderfall: irreführende Attributierung
            If AllowedChars.Contains("."c) AndAlso Not bKommaZulaessig Then Return ""

            ' For example, "0123456789,-" gives "nur Zahlen", and "0123456789" gives "nur ganze
            ' Zahlen ohne Vorzeichen".
            If bKommaZulaessig Then Return If(bMinusZulaessig, "nur Zahlen", "nur Zahlen ohne Vorzeichen")

            Return If(bMinusZulaessig, "nur ganze Zahlen", "nur ganze Zahlen ohne Vorzeichen")

        End Function

#End Region

    End Class

End Namespace
