' Wraps a DevExpress MemoEdit in a control that colours SQL, corrects the letter case of known
' words and offers a pop-up list of tables, columns and example values. The text is split into
' lexemes by SqlZerleger, cached per exact text, and that split serves both the highlight callback
' and the case correction. Every text change clears the cache and computes a recased copy that
' spares the word ending at the caret. The copy is applied through a posted callback guarded by
' _KorrekturLaeuft, so the resulting TextChanged does not recurse. Caret moves and focus loss
' apply the corrections deferred this way, while the help window is opened by Ctrl+Space or after
' "table.", filtered by the text between _HilfeAnfang and the caret, and takes over navigation
' keys while visible.
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Text.Json
Imports DevExpress.XtraEditors.Repository


Namespace DevEx
    ''' <summary>
    ''' Mehrzeiliges Eingabefeld für SQL mit Syntaxfärbung, Anpassung der Schreibweise und einem Hilfefenster für Tabellen, Spalten und Beispiele.
    ''' </summary>
    ''' <remarks>Die Färbung lässt sich über <see cref="Farben"/> anpassen, feste Schreibweisen über <see cref="SchreibweiseHinzufuegen(String, String)"/>. Beim Anpassen der Schreibweise bleiben Markierung und Einfügemarke erhalten.</remarks>
    Public Class SqlEditEx
        Inherits ctlBase

        ''' <summary>
        ''' The inner editor is public, so callers can reach it directly; all highlighting, key and
        ''' focus handling is wired to its events in the constructor.
        ''' </summary>
        Public ReadOnly Feld As New DevExpress.XtraEditors.MemoEdit

        Public Sub New()
            Feld.Dock = DockStyle.Fill
            Feld.Font = New Font("Consolas", 10)
            With Feld.Properties
                .UseAdvancedMode = DefaultBoolean.True
                .AdvancedModeOptions.UseDirectXPaint = DefaultBoolean.False
                .ScrollBars = ScrollBars.Vertical
                .WordWrap = True
            End With

            ' The editor calls Faerben with a piece of text and its line index, and Faerben maps
            ' that piece back onto the cached lexemes of the whole text.
            AddHandler Feld.Properties.CustomHighlightText, AddressOf Faerben
            AddHandler Feld.TextChanged, AddressOf TextGeaendert
            AddHandler Feld.KeyDown, AddressOf TasteGedrueckt
            AddHandler Feld.LostFocus, AddressOf FokusVerloren
            AddHandler Feld.MouseUp, AddressOf MarkeGewandert
            AddHandler Feld.KeyUp, AddressOf TasteLosgelassen
            ' Forwards the inner editor's focus to the wrapper's own GotFocus handling, so
            ' subscribers on this control see it.
            AddHandler Feld.GotFocus, Sub(s, e) MyBase.OnGotFocus(e)

            Controls.Add(Feld)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then HilfeSchliessen()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Backing field read directly by TasteGedrueckt to decide whether Shift+Enter must insert
        ''' the line break by hand.
        ''' </summary>
        Private _EingabeSetztAb As Boolean = False
        Public Property EingabeSetztAb As Boolean
            Get
                Return _EingabeSetztAb
            End Get
            Set(Value As Boolean)
                _EingabeSetztAb = Value
                ' With AcceptsReturn off the memo no longer turns a plain Enter into a new line;
                ' Shift+Enter is then handled in TasteGedrueckt.
                Feld.Properties.AcceptsReturn = Not Value
            End Set
        End Property

        ''' <summary>
        ''' Der eingegebene SQL-Text.
        ''' </summary>
        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return Feld.Text
            End Get
            Set(Value As String)
                ' Assigning the text raises TextChanged, so case correction and help tracking run
                ' for text set from code as well.
                Feld.Text = Value
                AuswahlAufheben()
                ' The second call is queued behind messages already posted to the editor, so the
                ' caret ends at the text end even after those have run.
                If Feld.IsHandleCreated Then Feld.BeginInvoke(New Action(AddressOf AuswahlAufheben))
            End Set
        End Property

        ''' <summary>
        ''' Checked inside posted callbacks, which can run after the editor has started being
        ''' disposed.
        ''' </summary>
        Private ReadOnly Property FeldLebt As Boolean
            Get
                Return Not Feld.IsDisposed AndAlso Not Feld.Disposing
            End Get
        End Property

        Private Sub AuswahlAufheben()
            If Not FeldLebt Then Return
            Feld.SelectionStart = Feld.Text.Length
            Feld.SelectionLength = 0
        End Sub

        ''' <summary>
        ''' One colour table per control; its indexer is looked up per lexeme kind in Faerben, so
        ''' changes show on the next repaint.
        ''' </summary>
        Private ReadOnly _Farben As New SqlFarbtafel
        ''' <summary>
        ''' Die Formatierung der SQL-Wortarten. Anpassungen wirken ab dem nächsten Neuzeichnen, <see cref="Neuzeichnen"/>.
        ''' </summary>
        Public ReadOnly Property Farben As SqlFarbtafel
            Get
                Return _Farben
            End Get
        End Property

        ''' <summary>
        ''' Gibt an, ob das Hilfefenster gerade sichtbar ist.
        ''' </summary>
        Public ReadOnly Property HilfeIstOffen As Boolean
            Get
                ' False before the window has been created the first time, because _Hilfe is
                ' created lazily in HilfeZeigen.
                Return _Hilfe IsNot Nothing AndAlso _Hilfe.Visible
            End Get
        End Property

        ''' <summary>
        ''' Die Stelle der Einfügemarke im Text. Beim Setzen wird die Markierung aufgehoben.
        ''' </summary>
        Public Property Einfuegemarke As Integer
            Get
                Return Feld.SelectionStart
            End Get
            Set(Value As Integer)
                ' Clamps into the valid range, e.g. -3 becomes 0 and 50 on a 20-character text
                ' becomes 20.
                Feld.SelectionStart = Math.Max(0, Math.Min(Value, Feld.Text.Length))
                Feld.SelectionLength = 0
            End Set
        End Property

        Public Sub AllesMarkieren()
            Feld.SelectAll()
        End Sub

        ''' <summary>
        ''' The same schema object is shared with _Zerleger, so both must be updated together, as
        ''' the Schema setter does.
        ''' </summary>
        Private _Schema As New SqlSchema
        Private ReadOnly _Zerleger As New SqlZerleger(_Schema)
        Private ReadOnly _Schreibweisen As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Lexemes of _ZerlegterText; Faerben walks them assuming they are ordered by their start
        ''' position.
        ''' </summary>
        Private _Lexeme As New List(Of SqlLexem)
        ''' <summary>
        ''' Cache key for _Lexeme; Nothing marks the cache as stale so the next Zerlegen re-parses
        ''' even an unchanged text.
        ''' </summary>
        Private _ZerlegterText As String = ""
        ''' <summary>
        ''' While True, TextGeaendert and SchreibweiseNachholen return at once, which stops the text
        ''' assignments made by the correction itself from triggering another correction.
        ''' </summary>
        Private _KorrekturLaeuft As Boolean = False

        ''' <summary>
        ''' Die Datenbankstruktur, aus der die Einträge des Hilfefensters stammen. Bleibt sie leer, entfällt die Hilfe.
        ''' </summary>
        Public Property Schema As SqlSchema
            Get
                Return _Schema
            End Get
            Set(Value As SqlSchema)
                ' Nothing is replaced by an empty schema, so the rest of the class never has to
                ' test _Schema for Nothing.
                _Schema = If(Value, New SqlSchema)
                _Zerleger.Schema = _Schema
                ' Lexeme kinds can depend on the schema held by the parser, so the colouring is
                ' recomputed.
                Neuzeichnen()
            End Set
        End Property

        ''' <summary>
        ''' Trägt eine Spalte samt Beschreibung und Datentyp im laufenden <see cref="Schema"/> nach.
        ''' </summary>
        Public Function SpalteHinzufuegen(Tabelle As String, Spalte As String, Beschreibung As String, Datentyp As String) As SqlSpalte
            Dim Ergebnis = _Schema.SpalteHinzufuegen(Tabelle, Spalte, Beschreibung, Datentyp)
            ' A new column can change how words are classified and spelled, hence the forced
            ' re-parse.
            Neuzeichnen()
            Return Ergebnis
        End Function

        ''' <summary>
        ''' Merkt sich, in welcher <paramref name="Schreibweise"/> das angegebene <paramref name="Wort"/> wiedergegeben wird. Wirkt verbindlich, unabhängig von <see cref="Schema"/>.
        ''' </summary>
        Public Sub SchreibweiseHinzufuegen(Wort As String, Schreibweise As String)
            If String.IsNullOrEmpty(Wort) Then Return
            ' The dictionary compares keys ignoring case, so "select" and "SELECT" share one entry
            ' and the later call wins. Mapping a word to Nothing makes SollSchreibweise return
            ' Nothing, which leaves that word untouched even if the schema or keyword list knows
            ' it.
            _Schreibweisen(Wort) = Schreibweise
        End Sub

        ''' <summary>
        ''' Hängt einen Text an das Ende des Eingabefelds an, bei Bedarf durch ein Leerzeichen getrennt. Die Einfügemarke steht danach hinter dem Angehängten und das Feld erhält den Fokus.
        ''' </summary>
        Public Sub TextAnfuegen(Text As String)
            If String.IsNullOrEmpty(Text) Then Return
            Dim Bisher = Feld.Text
            Dim Trenner = ""
            ' Example: "SELECT" plus "a" gives "SELECT a", while "SELECT " plus "a" gives "SELECT
            ' a" without a second space.
            If Bisher.Length > 0 AndAlso Not Char.IsWhiteSpace(Bisher(Bisher.Length - 1)) Then Trenner = " "
            Feld.Text = Bisher & Trenner & Text
            Feld.SelectionStart = Feld.Text.Length
            Feld.SelectionLength = 0
            Feld.Focus()
        End Sub

        ''' <summary>
        ''' Zerlegt das laufende SQL in seine Lexeme. Derselbe Zerleger, der auch die Färbung bedient.
        ''' </summary>
        Public Function Zerlegung() As IList(Of SqlLexem)
            Zerlegen(Feld.Text)
            ' Returns the cached list field itself, the same object Faerben reads.
            Return _Lexeme
        End Function

        ''' <summary>
        ''' Zwingt die Färbung, etwa nach dem Anpassen von <see cref="Farben"/>, neu zu berechnen.
        ''' </summary>
        Public Sub Neuzeichnen()
            ' Clearing the cache key forces Zerlegen to parse again, because only the text is
            ' compared, not colours or schema.
            _ZerlegterText = Nothing
            If Feld.IsHandleCreated Then
                Feld.UpdateTextHighlight()
                Feld.Refresh()
            End If
        End Sub

        Private Sub Zerlegen(Text As String)
            ' Ordinal comparison, so even a change of letter case counts as new text and is parsed
            ' again.
            If _ZerlegterText IsNot Nothing AndAlso String.Equals(_ZerlegterText, Text, StringComparison.Ordinal) Then Return

            _Lexeme = _Zerleger.Zerlegen(Text)
            _ZerlegterText = Text
        End Sub

        Private Sub Faerben(sender As Object, e As TextEditCustomHighlightTextEventArgs)
            ' Empty pieces carry nothing to colour.
            If e.Text Is Nothing OrElse e.Text.Length = 0 Then Return

            Dim Gesamt = Feld.Text
            Zerlegen(Gesamt)

            ' A negative start means the line index could not be found in the current text, so
            ' nothing is coloured.
            Dim Beginn = ZeilenAnfang(Gesamt, e)
            If Beginn < 0 Then Return
            Dim ZeilenEnde = Beginn + e.Text.Length

            For Each Lexem In _Lexeme
                If Lexem.Ende <= Beginn Then Continue For
                ' Lexemes are ordered by start, so the first one starting at or after the line end
                ' ends the search.
                If Lexem.Anfang >= ZeilenEnde Then Exit For
                ' Normal lexemes keep the editor's default appearance.
                If Lexem.Art = eSqlLexem.Normal Then Continue For

                ' Clips the lexeme to the line and makes the range line-relative. Example: line at
                ' 10 with length 6, lexeme 8 to 14 gives 0 to 4, so the first four characters of
                ' the line are coloured.
                Dim Anteil1 = Math.Max(Lexem.Anfang, Beginn) - Beginn
                Dim Anteil2 = Math.Min(Lexem.Ende, ZeilenEnde) - Beginn
                If Anteil2 <= Anteil1 Then Continue For

                Faerbung(e, Anteil1, Anteil2 - Anteil1, _Farben(Lexem.Art))
            Next
        End Sub

        Private Sub Faerbung(e As TextEditCustomHighlightTextEventArgs, Anfang As Integer, Laenge As Integer, Stil As SqlStil)
            If Stil Is Nothing Then Return

            ' Colour-only styles use the plain highlight overloads; an empty background colour
            ' keeps the editor's background.
            If Not Stil.Fett AndAlso Not Stil.Kursiv Then
                If Stil.Hintergrund.IsEmpty Then
                    e.HighlightRange(Anfang, Laenge, Stil.Vordergrund)
                Else
                    e.HighlightRange(Anfang, Laenge, Stil.Vordergrund, Stil.Hintergrund)
                End If
            Else
                ' Bold or italic text needs its own font, which is handed to a SqlLexemMaler set
                ' as the block's painter.
                Dim Schrift = SchriftFuer(Stil)
                e.HighlightRange(Anfang, Laenge, Sub(oBlock)
                                                     oBlock.ForeColor = Stil.Vordergrund
                                                     If Not Stil.Hintergrund.IsEmpty Then oBlock.BackColor = Stil.Hintergrund
                                                     oBlock.Painter = New SqlLexemMaler(Schrift)
                                                 End Sub)
            End If
        End Sub

        Private ReadOnly _Schriften As New Dictionary(Of String, Font)
        Private Function SchriftFuer(Stil As SqlStil) As Font
            Dim FontStil = FontStyle.Regular
            If Stil.Fett Then FontStil = FontStil Or FontStyle.Bold
            If Stil.Kursiv Then FontStil = FontStil Or FontStyle.Italic

            ' Fonts are cached per face, size and style, e.g. "Consolas|10|1" for bold, so
            ' repaints reuse one Font object instead of creating one per range.
            Dim Schluessel = Feld.Font.Name & "|" & Feld.Font.Size.ToString & "|" & CInt(FontStil).ToString
            Dim Ergebnis As Font = Nothing
            If _Schriften.TryGetValue(Schluessel, Ergebnis) Then Return Ergebnis

            Ergebnis = New Font(Feld.Font, FontStil)
            _Schriften(Schluessel) = Ergebnis
            Return Ergebnis
        End Function

        Private Function ZeilenAnfang(Gesamt As String, e As TextEditCustomHighlightTextEventArgs) As Integer
            Dim Posi = e.TextPosition
            ' The reported text position is used only if the text really sits there in the current
            ' content; otherwise the line start is counted out by hand.
            If Posi >= 0 AndAlso Posi + e.Text.Length <= Gesamt.Length AndAlso
               String.CompareOrdinal(Gesamt, Posi, e.Text, 0, e.Text.Length) = 0 Then Return Posi

            Dim Zeile = 0
            Dim Stelle = 0
            While Stelle < Gesamt.Length AndAlso Zeile < e.LineIndex
                Select Case Gesamt(Stelle)
                    Case ChrW(13)
                        If Stelle + 1 < Gesamt.Length AndAlso Gesamt(Stelle + 1) = ChrW(10) Then Stelle += 1
                        Zeile += 1
                    Case ChrW(10)
                        Zeile += 1
                End Select
                Stelle += 1
            End While

            ' The text has fewer lines than requested.
            If Zeile <> e.LineIndex Then Return -1
            Return Stelle
        End Function

        ''' <summary>
        ''' Text index where the word being completed starts; -1 while no help session is active.
        ''' </summary>
        Private _HilfeAnfang As Integer = -1
        Private Sub TextGeaendert(sender As Object, e As EventArgs)
            ' Any change makes the cached split stale, including changes made by the correction
            ' itself.
            _ZerlegterText = Nothing
            If _KorrekturLaeuft Then Return

            Dim Text = Feld.Text
            ' The word ending at the caret is spared, so a word still being typed is not recased
            ' under the user's fingers.
            Dim Ergebnis = SchreibweiseAnpassen(Text, Feld.SelectionStart)
            If String.Equals(Text, Ergebnis, StringComparison.Ordinal) Then
                HilfeNachfuehren()
                Return
            End If

            Dim Anfangsmarke = Feld.SelectionStart
            Dim Laenge = Feld.SelectionLength

            ' Without a window handle nothing can be posted, so the correction is applied directly.
            If Not Feld.IsHandleCreated Then
                SchreibweiseNachholen(Anfangsmarke)
                Return
            End If

            ' Set before posting so that every TextChanged up to the callback skips correction and
            ' help tracking; the Finally clears it again on every exit from the Try.
            _KorrekturLaeuft = True
            Feld.BeginInvoke(New Action(Sub()
                                            Try
                                                If Not FeldLebt Then Return
                                                ' A newer text set in the meantime is kept as it is.
                                                If Not String.Equals(Feld.Text, Text, StringComparison.Ordinal) Then Return

                                                ' If the caret moved between posting and running,
                                                ' the user kept typing or clicking, and that new
                                                ' position wins over the one saved earlier.
                                                Dim Eingabe = Feld.SelectionStart
                                                Dim Bewegt = Eingabe <> Anfangsmarke
                                                ' The recased text has the same length as the
                                                ' original, so saved positions stay valid after this
                                                ' assignment.
                                                Feld.Text = Ergebnis
                                                If Not FeldLebt Then Return

                                                If Bewegt Then
                                                    Feld.SelectionStart = Math.Min(Eingabe, Feld.Text.Length)
                                                    Feld.SelectionLength = 0
                                                Else
                                                    Feld.SelectionStart = Anfangsmarke
                                                    Feld.SelectionLength = Laenge
                                                End If
                                            Finally
                                                _KorrekturLaeuft = False
                                            End Try

                                            ' Not reached when the Try returns early, so help
                                            ' tracking only follows a correction that was applied.
                                            HilfeNachfuehren()
                                        End Sub))
        End Sub

        Private Function SchreibweiseAnpassen(Text As String, MarkeSchonen As Integer) As String
            ' Nothing and empty text come back unchanged.
            If String.IsNullOrEmpty(Text) Then Return Text

            Dim Marke = MarkeSchonen

            Dim Puffer As New StringBuilder(Text)
            Dim Geaendert As Boolean = False
            For Each Lexem In _Zerleger.Zerlegen(Text)
                ' Only keywords, functions and plain words are considered; other lexeme kinds keep
                ' their spelling.
                If Lexem.Art <> eSqlLexem.Schluesselwort AndAlso Lexem.Art <> eSqlLexem.Funktion AndAlso Lexem.Art <> eSqlLexem.Normal Then Continue For
                ' Skips the word ending exactly at the spared position; callers pass -1 to spare
                ' none.
                If Marke = Lexem.Ende Then Continue For

                Dim Alt = Text.Substring(Lexem.Anfang, Lexem.Laenge)
                Dim Neu = SollSchreibweise(Alt, Lexem.Art)
                If Neu Is Nothing OrElse String.Equals(Alt, Neu, StringComparison.Ordinal) Then Continue For
                ' Only replacements of equal length are written, so the positions of later lexemes
                ' and of the caret and selection stay correct.
                If Neu.Length <> Alt.Length Then Continue For

                For Index As Integer = 0 To Neu.Length - 1
                    Puffer(Lexem.Anfang + Index) = Neu(Index)
                Next
                Geaendert = True
            Next

            If Not Geaendert Then Return Text
            Return Puffer.ToString
        End Function

        Private Function SollSchreibweise(Wort As String, Art As eSqlLexem) As String
            Dim Merkreif As String = Nothing
            ' Order of precedence: explicit spelling, then a table name, then the first column of
            ' that name in the schema's table order, then upper case for known keywords and
            ' functions.
            If _Schreibweisen.TryGetValue(Wort, Merkreif) Then Return Merkreif

            Dim Tabelle = _Schema.Tabelle(Wort)
            If Tabelle IsNot Nothing Then Return Tabelle.Name
            For Each iTabelle In _Schema.Tabellen
                Dim Spalte = iTabelle.Spalte(Wort)
                If Spalte IsNot Nothing Then Return Spalte.Name
            Next

            ' Plain words are never upper-cased by the keyword lists; they only get explicit or
            ' schema spellings.
            If Art = eSqlLexem.Schluesselwort OrElse Art = eSqlLexem.Funktion Then
                If SqlZerleger.Schluesselwoerter.Contains(Wort) OrElse SqlZerleger.Funktionen.Contains(Wort) Then Return Wort.ToUpperInvariant
            End If

            Return Nothing
        End Function

        Private Sub TasteGedrueckt(sender As Object, e As KeyEventArgs)
            ' Strg+Leertaste öffnet die Hilfe
            If e.Control AndAlso e.KeyCode = Keys.Space Then
                HilfeOeffnen(True)
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If

            ' Schließt Enter die Eingabe ab, fügt Shift+Enter einen Zeilenumbruch ein
            If _Hilfe Is Nothing OrElse Not _Hilfe.Visible Then
                ' Only Shift+Enter without Ctrl inserts a break; plain Enter is left to the base
                ' handling.
                If _EingabeSetztAb AndAlso e.KeyCode = Keys.Return AndAlso e.Shift AndAlso Not e.Control Then
                    Feld.SelectedText = vbNewLine
                    e.Handled = True
                    e.SuppressKeyPress = True
                Else
                    ' Keys not handled here reach the control's own KeyDown subscribers.
                    MyBase.OnKeyDown(e)
                End If
                Return
            End If

            ' While the help is visible these keys are consumed, so Enter and Tab never reach the
            ' editor as text.
            Select Case e.KeyCode
                    ' Auswahl in der Hilfe verschieben

                Case Keys.Down
                    _Hilfe.Weiter(1)
                    Uebernehmen(e)
                Case Keys.Up
                    _Hilfe.Weiter(-1)
                    Uebernehmen(e)
                Case Keys.PageDown
                    _Hilfe.Weiter(5)
                    Uebernehmen(e)
                Case Keys.PageUp
                    _Hilfe.Weiter(-5)
                    Uebernehmen(e)

                    ' Auswahl übernehmen

                Case Keys.Return, Keys.Tab
                    HilfeUebernehmen()
                    Uebernehmen(e)
                Case Keys.Escape
                    HilfeSchliessen()
                    Uebernehmen(e)

                Case Else
                    MyBase.OnKeyDown(e)

            End Select
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            ' Font changes raised while the base class is still being constructed arrive before
            ' the field initializer has created Feld.
            If Feld Is Nothing Then Return

            Feld.Font = Font
            ' Cached fonts were built from the old font and are disposed before the colouring is
            ' redone.
            SchriftenFreigeben()
            Neuzeichnen()
        End Sub

        Private Sub SchriftenFreigeben()
            For Each Schrift In _Schriften.Values
                Schrift.Dispose()
            Next
            _Schriften.Clear()
        End Sub

        Public Shadows Function Focus() As Boolean
            ' Focus is routed to the inner editor, which is where typing and the help keys are
            ' handled.
            Return Feld.Focus
        End Function

        ''' <summary>
        ''' Marks the key as consumed so the editor neither processes nor types it.
        ''' </summary>
        Private Shared Sub Uebernehmen(e As KeyEventArgs)
            e.Handled = True
            e.SuppressKeyPress = True
        End Sub

        Private Sub HilfeOeffnen(AufAnforderung As Boolean)
            Dim Marke = Feld.SelectionStart
            Dim Text = Feld.Text

            ' Das Wort vor der Einfügemarke ist der Anfang des Eintrags, den die Hilfe ergänzt.
            Dim WortAeltlich = WortVor(Text, Marke)
            ' Example: text "kunde.na" with caret 8 gives the word "na" and a start of 6.
            Dim Anfang = Marke - WortAeltlich.Length


            ' Im Ausdruck steht "tabelle." vor dem Wort: Vorschlagsliste für Spalten der Tabelle.
            Dim _Tabelle = TabelleVorPunkt(Text, Anfang)
            ' Column lists appear only for a table the schema knows and that has columns.
            If _Tabelle IsNot Nothing Then
                Dim _Infos = _Schema.Tabelle(_Tabelle)
                If _Infos IsNot Nothing AndAlso _Infos.Spalten.Count > 0 Then
                    HilfeZeigen(SpaltenEintraege(_Infos), Anfang, WortAeltlich)
                    Return
                End If
            End If

            ' Opened automatically, the help shows only column lists; anything else needs
            ' Ctrl+Space.
            If Not AufAnforderung Then
                HilfeSchliessen()
                Return
            End If

            ' Strg+Leertaste hinter einem Spaltennamen: Liste der bekannten Beispiele
            Dim _Beispielspalte = SpalteVor(Text, Anfang)
            If _Beispielspalte IsNot Nothing AndAlso _Beispielspalte.Beispiele.Count > 0 Then
                HilfeZeigen(BeispielEintraege(_Beispielspalte), Anfang, WortAeltlich)
                Return
            End If

            ' Sonst alle bekannten Tabellen und Spalten
            HilfeZeigen(AllesEintraege(), Anfang, WortAeltlich)
        End Sub

        Private Function SpaltenEintraege(Tabelle As SqlTabelle) As List(Of SqlHilfeEintrag)
            ' Copies the columns before sorting, so the table's own order is not changed.
            Dim Ergebnis As New List(Of SqlSpalte)(Tabelle.Spalten)
            Ergebnis.Sort(AddressOf NachSpaltenname)

            Dim iEintraege As New List(Of SqlHilfeEintrag)
            For Each Spalte In Ergebnis
                iEintraege.Add(New SqlHilfeEintrag(Spalte.Name, Spalte.Name, Beschreibungstext(Spalte)))
            Next
            Return iEintraege
        End Function

        Private Shared Function NachSpaltenname(Links As SqlSpalte, Rechts As SqlSpalte) As Integer
            Return String.Compare(Links.Name, Rechts.Name, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function NachTabellenname(Links As SqlTabelle, Rechts As SqlTabelle) As Integer
            Return String.Compare(Links.Name, Rechts.Name, StringComparison.OrdinalIgnoreCase)
        End Function

        ' Sortiert nach Spaltenname, bei Gleichheit nach Tabellenname
        Private Shared Function NachSpalteUndTabelle(Links As KeyValuePair(Of SqlTabelle, SqlSpalte), Rechts As KeyValuePair(Of SqlTabelle, SqlSpalte)) As Integer
            Dim Vergleich = String.Compare(Links.Value.Name, Rechts.Value.Name, StringComparison.OrdinalIgnoreCase)
            If Vergleich <> 0 Then Return Vergleich
            Return String.Compare(Links.Key.Name, Rechts.Key.Name, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function Beschreibungstext(Spalte As SqlSpalte) As String
            ' Example: description "Kundennummer" with type "int" gives "Kundennummer  (int)".
            If Spalte.Beschreibung.Length > 0 AndAlso Spalte.Datentyp.Length > 0 Then Return Spalte.Beschreibung & "  (" & Spalte.Datentyp & ")"
            If Spalte.Beschreibung.Length > 0 Then Return Spalte.Beschreibung
            Return Spalte.Datentyp
        End Function

        Private Function BeispielEintraege(Spalte As SqlSpalte) As List(Of SqlHilfeEintrag)
            Dim Ergebnis As New List(Of SqlHilfeEintrag)
            For Each Beispiel In Spalte.Beispiele
                Ergebnis.Add(New SqlHilfeEintrag(Beispiel.Ausdruck, Beispiel.Ausdruck, Beispiel.Erlaeuterung))
            Next
            Return Ergebnis
        End Function

        ' Falls weder Präfix noch markierte Spalte ein Anhaltspunkt sind
        Private Function AllesEintraege() As List(Of SqlHilfeEintrag)
            Dim Ergebnis As New List(Of SqlHilfeEintrag)

            Dim Tabellen As New List(Of SqlTabelle)(_Schema.Tabellen)
            ' Tables come first in the list, sorted by name, followed by all columns.
            Tabellen.Sort(AddressOf NachTabellenname)
            For Each Tabelle In Tabellen
                Ergebnis.Add(New SqlHilfeEintrag(Tabelle.Name, Tabelle.Name, If(Tabelle.Beschreibung.Length > 0, Tabelle.Beschreibung, "Tabelle")))
            Next

            Dim Spalten As New List(Of KeyValuePair(Of SqlTabelle, SqlSpalte))
            For Each Tabelle In Tabellen
                For Each Spalte In Tabelle.Spalten
                    Spalten.Add(New KeyValuePair(Of SqlTabelle, SqlSpalte)(Tabelle, Spalte))
                Next
            Next
            Spalten.Sort(AddressOf NachSpalteUndTabelle)
            For Each Paar In Spalten
                ' Prefixing the table name distinguishes columns of the same name in different
                ' tables.
                Ergebnis.Add(New SqlHilfeEintrag(Paar.Value.Name, Paar.Value.Name, Paar.Key.Name & " — " & Beschreibungstext(Paar.Value)))
            Next

            Return Ergebnis
        End Function

        Private _Hilfe As SqlHilfefenster
        Private Sub HilfeZeigen(Eintraege As List(Of SqlHilfeEintrag), Anfang As Integer, Anfangstext As String)
            If Eintraege Is Nothing OrElse Eintraege.Count = 0 Then
                HilfeSchliessen()
                Return
            End If

            ' One window is created lazily and reused for every later opening.
            If _Hilfe Is Nothing Then _Hilfe = New SqlHilfefenster

            _HilfeAnfang = Anfang
            _Hilfe.Fuellen(Eintraege, Anfangstext)

            ' Fuellen receives the typed word as well; if nothing remains to show, the window
            ' stays closed.
            If _Hilfe.Anzahl = 0 Then
                HilfeSchliessen()
                Return
            End If

            ' Das Fenster erscheint unter dem Anfang des Worts.
            Dim Stelle = Feld.GetPositionFromCharIndex(Anfang)
            Dim Bildschirmstelle = Feld.PointToScreen(Stelle)
            ' Placing the top edge one line height plus two pixels below the word start keeps the
            ' current line visible.
            Dim Zeilenhoehe = Feld.Font.Height + 2
            _Hilfe.Location = AufDenSchirm(New Point(Bildschirmstelle.X, Bildschirmstelle.Y + Zeilenhoehe), _Hilfe.Size)
            If Not _Hilfe.Visible Then _Hilfe.Show(FindForm)
        End Sub

        ''' <summary>
        ''' Rückt ein Fenster mit der linken oberen Ecke an <paramref name="Stelle"/> so zurecht, dass es auf dem Bildschirm liegt. Reicht der Platz nach unten nicht, erscheint es oberhalb der Stelle.
        ''' </summary>
        Private Shared Function AufDenSchirm(Stelle As Point, Groesse As Size) As Point
            Dim Schirm = Screen.FromPoint(Stelle).WorkingArea
            ' Example: working area right edge 1920, width 300 and X 1800 give X 1620.
            Dim iX = Math.Min(Stelle.X, Schirm.Right - Groesse.Width) : iX = Math.Max(iX, Schirm.Left)
            Dim iY = Stelle.Y
            ' Example: bottom 1080, Y 1000 and height 200 overflow, so Y becomes 1000 - 200 - 20 =
            ' 780.
            If iY + Groesse.Height > Schirm.Bottom Then iY = Stelle.Y - Groesse.Height - 20
            iY = Math.Max(iY, Schirm.Top)
            Return New Point(iX, iY)
        End Function

        Private Sub HilfeNachfuehren()
            If _Hilfe Is Nothing OrElse Not _Hilfe.Visible Then
                ' Hinter dem Punkt nach einer bekannten Tabelle öffnet sich die Hilfe von selbst.
                If PunktGeradeGetippt Then HilfeOeffnen(False)
                Return
            End If

            Dim Marke = Feld.SelectionStart
            ' Moving the caret before the word start ends the session.
            If Marke < _HilfeAnfang Then
                HilfeSchliessen()
                Return
            End If

            ' Example: start 6 and caret 9 in "kunde.nam" filter by "nam".
            Dim Filter = Feld.Text.Substring(_HilfeAnfang, Marke - _HilfeAnfang)
            _Hilfe.Filtern(Filter)

            If _Hilfe.Anzahl = 0 Then HilfeSchliessen()
        End Sub

        Private Sub HilfeUebernehmen()
            If _Hilfe Is Nothing OrElse Not _Hilfe.Visible Then Return

            ' Selection and start are read first because HilfeSchliessen resets _HilfeAnfang to
            ' -1.
            Dim Wahl = _Hilfe.Auswahl()
            Dim Anfang = _HilfeAnfang
            HilfeSchliessen()
            If Wahl Is Nothing Then Return

            Dim Marke = Feld.SelectionStart
            If Anfang < 0 OrElse Anfang > Marke Then Return

            Dim Text = Feld.Text
            ' Replaces the typed word between start and caret. Example: "kunde.na" with choice
            ' "Name" becomes "kunde.Name" with the caret at 10.
            Dim Ergebnis = Text.Substring(0, Anfang) & Wahl & Text.Substring(Marke)

            ' Suppresses TextGeaendert, so the inserted choice is not recased right away and the
            ' help does not reopen from this change.
            _KorrekturLaeuft = True
            Try
                Feld.Text = Ergebnis
                Feld.SelectionStart = Anfang + Wahl.Length
                Feld.SelectionLength = 0
            Finally
                _KorrekturLaeuft = False
            End Try
        End Sub

        Private Function PunktGeradeGetippt() As Boolean
            Dim Marke = Feld.SelectionStart
            ' Rejects caret positions where no character stands before the caret.
            If Marke <= 0 OrElse Marke > Feld.Text.Length Then Return False
            If Feld.Text(Marke - 1) <> "."c Then Return False

            Dim Tabelle = WortVor(Feld.Text, Marke - 1)
            Return Tabelle.Length > 0 AndAlso _Schema.IstTabelle(Tabelle)
        End Function

        Private Sub HilfeSchliessen()
            If _Hilfe Is Nothing Then Return
            If _Hilfe.Visible Then _Hilfe.Hide()
            ' Marks that no help session is active; the window itself is kept for reuse.
            _HilfeAnfang = -1
        End Sub

        Private Sub FokusVerloren(sender As Object, e As EventArgs)
            HilfeSchliessen()
            ' Passing -1 spares no word, so words held back while typing are corrected when focus
            ' leaves.
            SchreibweiseNachholen(-1)
        End Sub

        Private Sub MarkeGewandert(sender As Object, e As EventArgs)
            ' After a caret move, a word spared earlier is no longer at the caret and is corrected
            ' now; the word at the new caret is spared.
            SchreibweiseNachholen(Feld.SelectionStart)
        End Sub

        Private Sub TasteLosgelassen(sender As Object, e As KeyEventArgs)
            Select Case e.KeyCode
                ' Only navigation keys count as caret moves; typing keys are covered by
                ' TextGeaendert.
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    MarkeGewandert(sender, EventArgs.Empty)
            End Select
        End Sub

        Private Sub SchreibweiseNachholen(MarkeSchonen As Integer)
            ' Prevents re-entry from the TextChanged raised by its own assignment and from a
            ' pending posted correction.
            If _KorrekturLaeuft Then Return

            Dim Text = Feld.Text
            Dim Ergebnis = SchreibweiseAnpassen(Text, MarkeSchonen)
            If String.Equals(Text, Ergebnis, StringComparison.Ordinal) Then Return

            Dim Marke = Feld.SelectionStart
            Dim Laenge = Feld.SelectionLength

            _KorrekturLaeuft = True
            Try
                Feld.Text = Ergebnis
                ' Same-length replacement keeps the saved caret and selection valid.
                Feld.SelectionStart = Marke
                Feld.SelectionLength = Laenge
            Finally
                _KorrekturLaeuft = False
            End Try
        End Sub

        Private Shared Function WortVor(Text As String, Stelle As Integer) As String
            If Stelle <= 0 OrElse Stelle > Text.Length Then Return ""

            Dim Anfang = Stelle
            ' A word consists of letters, digits and underscores. Example: "SELECT ab_1" with
            ' position 11 gives "ab_1".
            While Anfang > 0 AndAlso (Char.IsLetterOrDigit(Text(Anfang - 1)) OrElse Text(Anfang - 1) = "_"c)
                Anfang -= 1
            End While
            Return Text.Substring(Anfang, Stelle - Anfang)
        End Function

        Private Shared Function TabelleVorPunkt(Text As String, Stelle As Integer) As String
            If Stelle <= 0 OrElse Stelle > Text.Length Then Return Nothing
            ' Nothing signals that no dot precedes the word; otherwise the word before the dot is
            ' returned, which may be empty.
            If Text(Stelle - 1) <> "."c Then Return Nothing
            Return WortVor(Text, Stelle - 1)
        End Function

        Private Function SpalteVor(Text As String, Stelle As Integer) As SqlSpalte
            Dim Anfang = Stelle
            While Anfang > 0 AndAlso Char.IsWhiteSpace(Text(Anfang - 1))
                Anfang -= 1
            End While

            Dim Wort = WortVor(Text, Anfang)
            If Wort.Length = 0 Then Return Nothing

            ' The first table in schema order that has a column of this name wins.
            For Each Tabelle In _Schema.Tabellen
                Dim Spalte = Tabelle.Spalte(Wort)
                If Spalte IsNot Nothing Then Return Spalte
            Next

            Return Nothing
        End Function

        Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
            ' Runs after disposal, releasing the lazily created help window and all cached fonts.
            _Hilfe?.Dispose()
            SchriftenFreigeben()
        End Sub
    End Class
End Namespace
