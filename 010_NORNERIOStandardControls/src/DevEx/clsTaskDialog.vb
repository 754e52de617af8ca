Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx

    ''' <summary>
    ''' Anzeige von TaskDialogen, auch mit Aufrufen analog zur Klasse MessageBox
    ''' </summary>
    Public NotInheritable Class clsTaskDialog

        '    ---------------------------------------------------------------------------
        '    Konstruktor
        '    ---------------------------------------------------------------------------

        ''' <summary>
        ''' Privater Konstruktor - es sind nur statische Funktionen verfügbar
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

        '    ---------------------------------------------------------------------------
        '    Anzeige - Vielfalt der Parameter
        '    ---------------------------------------------------------------------------

        ''' <summary>
        ''' Anzeige eines TaskDialogs als Erstellung mit Parametern
        ''' </summary>
        ''' <param name="Wirt">Wirt des Dialogs (Form, Win32-Handle, Nothing)</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Hauptanweisung">Anzuzeigender Text (stark hervorgehoben)</param>
        ''' <param name="Symbol">Evtl. anzuzeigendes Symbol</param>
        ''' <param name="Inhalt">Anzuzeigender Hauptinhalt</param>
        ''' <param name="Schaltflaechen">Hinzuzufügende vordefinierte Schaltflächen</param>
        ''' <param name="ErweiterteInformation">Textinhalt einer zugeklappten Textbox</param>
        ''' <param name="Breite">Breite des Dialogs</param>
        ''' <param name="Fusstext">Evtl. anzuzeigender Fußtext</param>
        ''' <param name="Fusssymbol">Evtl. Symbol im Fußtext</param>
        Public Shared Function Zeige(Wirt As Object,
                                     Optional Titel As String = "MultiBaseCS",
                                     Optional Hauptanweisung As String = "",
                                     Optional Symbol As eTaskDialogSymbol = eTaskDialogSymbol.Information,
                                     Optional Inhalt As String = "",
                                     Optional Schaltflaechen As eTaskDialogSchaltflaechen = eTaskDialogSchaltflaechen.OK,
                                     Optional ErweiterteInformation As String = "",
                                     Optional Breite As Integer = 250,
                                     Optional Fusstext As String = "",
                                     Optional Fusssymbol As eTaskDialogSymbol = eTaskDialogSymbol.Information) As eTaskDialogErgebnis

            ' Any exception while building or showing the dialog falls back to a plain MessageBox,
            ' and the call then returns Kein.
            Try

                ' Anzeigen returns before disposal, so the result is read while the form still
                ' exists.
                Using dlg As New frmTaskDialog
                    With dlg
                        .Titel = Titel
                        .Hauptanweisung = Hauptanweisung
                        .Symbol = Symbol
                        .Inhalt = Inhalt
                        .Schaltflaechen = Schaltflaechen
                        .ErweiterteInformation = ErweiterteInformation
                        .Breite = Breite
                        .Fusstext = Fusstext
                        .Fusssymbol = Fusssymbol
                    End With
                    Return Anzeigen(dlg, Wirt)
                End Using

            Catch ex As Exception
                ' Kein is returned here, so callers such as ZeigeFrage read a failed display as
                ' "not confirmed".
                Return Notmeldung(Titel, Hauptanweisung, Inhalt, ErweiterteInformation)
            End Try

        End Function

        ''' <summary>
        ''' Anzeige eines TaskDialogs mittels erstelltem benutzerdefiniertem Dialog
        ''' </summary>
        ''' <param name="Dialog">Anzuzeigender Dialog</param>
        ''' <param name="Wirt">Wirt des Dialogs (Form, Win32-Handle, Nothing)</param>
        ''' <returns>Klickergebnis</returns>
        Public Shared Function Zeige(Dialog As frmTaskDialog, Wirt As Object) As eTaskDialogErgebnis

            ' A null dialog returns Kein without any fallback message, since there is no text to
            ' show.
            If Dialog Is Nothing Then Return eTaskDialogErgebnis.Kein

            Try

                Return Anzeigen(Dialog, Wirt)

            Catch ex As Exception
                ' The fallback text is taken from the dialog's own properties, which are still set
                ' after the failure.
                Return Notmeldung(Dialog.Titel, Dialog.Hauptanweisung, Dialog.Inhalt, Dialog.ErweiterteInformation)
            End Try

        End Function

        ''' <summary>
        ''' Anzeigen des Dialogs - Zentraler Einstieg mit Wirtsfenstererkennung
        ''' </summary>
        ''' <param name="oDialog">Anzuzeigender Dialog</param>
        ''' <param name="Wirt">Wirt des Dialogs (Form, Win32-Handle, Nothing)</param>
        ''' <returns>Klickergebnis</returns>
        Private Shared Function Anzeigen(oDialog As frmTaskDialog, Wirt As Object) As eTaskDialogErgebnis

            ' Form is tested first because a Form is also an IWin32Window. Only forms get the
            ' disposed and thread checks below.
            Dim oWirtsform = TryCast(Wirt, Form)
            If oWirtsform Is Nothing Then
                ' A bare window handle cannot be checked for disposal or thread affinity, so the
                ' dialog is shown directly, centred on that owner.
                Dim iWirtshandle = TryCast(Wirt, IWin32Window)
                If iWirtshandle IsNot Nothing Then
                    DirectCast(oDialog, Form).StartPosition = FormStartPosition.CenterParent
                    oDialog.ShowDialog(iWirtshandle)
                    Return oDialog.Ergebnis
                End If
            End If
            If oWirtsform IsNot Nothing Then
                ' A disposed or disposing host cannot own a modal dialog, so Wirtsfehler is
                ' returned without showing anything.
                If oWirtsform.IsDisposed OrElse oWirtsform.Disposing Then Return eTaskDialogErgebnis.Wirtsfehler
            End If
            ' A call from a background thread is marshalled to the host's UI thread and repeated
            ' there. On that thread InvokeRequired is false, so the recursion ends after one step.
            If oWirtsform IsNot Nothing AndAlso oWirtsform.InvokeRequired Then Return CType(oWirtsform.Invoke(New Func(Of eTaskDialogErgebnis)(Function() Anzeigen(oDialog, Wirt))), eTaskDialogErgebnis)
            ' Only a visible host is used for centring. A hidden host stays the owner, but the
            ' dialog is centred on the screen.
            If oWirtsform IsNot Nothing AndAlso oWirtsform.Visible Then
                DirectCast(oDialog, Form).StartPosition = FormStartPosition.CenterParent
                oDialog.ShowDialog(oWirtsform)
            Else
                If oWirtsform IsNot Nothing Then
                    DirectCast(oDialog, Form).StartPosition = FormStartPosition.CenterScreen
                    oDialog.ShowDialog(oWirtsform)
                Else
                    DirectCast(oDialog, Form).StartPosition = FormStartPosition.CenterScreen
                    ' Without an owner the dialog shows in the taskbar so it can still be found
                    ' behind other windows.
                    DirectCast(oDialog, Form).ShowInTaskbar = True
                    oDialog.ShowDialog()
                End If
            End If
            Return oDialog.Ergebnis

        End Function

        ''' <summary>
        ''' Notmeldung bei Ausnahme
        ''' </summary>
        Private Shared Function Notmeldung(Titel As String, Hauptanweisung As String, Inhalt As String, ErweiterteInformation As String) As eTaskDialogErgebnis
            ' The fallback swallows its own errors and always returns Kein, so a failure here
            ' cannot raise a second exception to the caller.
            Try
                Dim sBuilder As New Text.StringBuilder
                sBuilder.Append(If(Hauptanweisung, ""))
                ' Blank sections are left out. The remaining ones are separated by an empty line.
                If (If(Inhalt, "")).Trim <> "" Then sBuilder.Append(vbNewLine + vbNewLine + Inhalt)
                If (If(ErweiterteInformation, "")).Trim <> "" Then sBuilder.Append(vbNewLine + vbNewLine + ErweiterteInformation)
                ' A blank title falls back to "MultiBaseCS", and the fallback always uses the
                ' warning icon regardless of the original symbol.
                Windows.Forms.MessageBox.Show(sBuilder.ToString, If((If(Titel, "")).Trim = "", "MultiBaseCS", Titel), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Exception
            End Try
            Return eTaskDialogErgebnis.Kein
        End Function

        '    ---------------------------------------------------------------------------
        '    Vereinfachte Aufrufe analog zur Klasse MessageBox
        '    ---------------------------------------------------------------------------

        ''' <summary>
        ''' Anzeige eines TaskDialogs zur "einfachen" Meldungsausgabe, wie in .NET
        ''' üblich
        ''' </summary>
        ''' <param name="Wirt">Welches Fenster wird als Wirt der Meldung gewünscht</param>
        ''' <param name="Hauptanweisung">Anzuzeigender Text (stark hervorgehoben)</param>
        ''' <param name="Inhalt">Anzuzeigender Hauptinhalt</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <param name="Symbol">Symbol, das die Art der Meldung andeutet</param>
        ''' <param name="Vorgabe">Vorgabe-Schaltfläche</param>
        ''' <returns>Rückgabe wie benötigt</returns>
        Public Shared Function ZeigeMeldung(Wirt As Object,
                                            Hauptanweisung As String,
                                            Inhalt As String,
                                            Optional Titel As String = "",
                                            Optional Schaltflaechen As MessageBoxButtons = MessageBoxButtons.OK,
                                            Optional Symbol As MessageBoxIcon = MessageBoxIcon.Information,
                                            Optional Vorgabe As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
            ' An empty key means no checkbox and no suppression, so DialogResult.None is never
            ' returned from here.
            Return ZeigeMeldungIntern(Wirt, Hauptanweisung, Inhalt, Titel, Schaltflaechen, Symbol, Vorgabe, "", DialogResult.None)
        End Function

        ''' <summary>
        ''' Anzeige einer Meldung, die in Abhängigkeit eines Registrywertes endgültig
        ''' unterdrückt werden kann. Ist die Meldung unterdrückt, wird sie nicht
        ''' angezeigt und stattdessen die bereitzustellende Rückgabe
        ''' (<paramref name="Unterdrueckt"/>) zurückgeliefert
        ''' </summary>
        ''' <param name="Wirt">Welches Fenster wird als Wirt der Meldung gewünscht</param>
        ''' <param name="Hauptanweisung">Anzuzeigender Text (stark hervorgehoben)</param>
        ''' <param name="Inhalt">Anzuzeigender Hauptinhalt</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <param name="Symbol">Symbol, das die Art der Meldung andeutet</param>
        ''' <param name="Kennung">Eindeutige Kennung der zu merkenden Meldung</param>
        ''' <param name="Unterdrueckt">Rückgabe bei Unterdrückung</param>
        ''' <returns>Rückgabe wie benötigt</returns>
        Public Shared Function ZeigeMeldungMitMerken(Wirt As Object,
                                                     Hauptanweisung As String,
                                                     Inhalt As String,
                                                     Titel As String,
                                                     Schaltflaechen As MessageBoxButtons,
                                                     Symbol As MessageBoxIcon,
                                                     Kennung As String,
                                                     Unterdrueckt As DialogResult) As DialogResult

            ' Like clsMeldung.ZeigeMitMerken, this is checked before the desktop check, so a
            ' suppressed message returns its stored result without a desktop.
            If clsMeldung.IstUnterdrueckt(Kennung) Then Return Unterdrueckt

            Return ZeigeMeldungIntern(Wirt, Hauptanweisung, Inhalt, Titel, Schaltflaechen, Symbol, MessageBoxDefaultButton.Button1, Kennung, Unterdrueckt)

        End Function

        ''' <summary>
        ''' Interne Verarbeitung einer Meldungsanzeige
        ''' </summary>
        Private Shared Function ZeigeMeldungIntern(Wirt As Object,
                                                   Hauptanweisung As String,
                                                   Inhalt As String,
                                                   Titel As String,
                                                   Schaltflaechen As MessageBoxButtons,
                                                   Symbol As MessageBoxIcon,
                                                   Vorgabe As MessageBoxDefaultButton,
                                                   Kennung As String,
                                                   Unterdrueckt As DialogResult) As DialogResult

            ' This runs outside the Try in Zeige, so the exception reaches the caller. Its message
            ' is the main instruction plus two line breaks plus the content, or the content alone
            ' when the main instruction is blank.
            clsMeldung.OhneDesktopAbbrechen(If((If(Hauptanweisung, "")).Trim = "", Inhalt, Hauptanweisung + vbNewLine + vbNewLine + Inhalt))

            '    Ohne Wirt das aktive Fenster verwenden
            If Wirt Is Nothing Then Wirt = Windows.Forms.Form.ActiveForm

            '    TaskDialog-konforme Parameter ermitteln
            Dim tdSchaltflaechen As eTaskDialogSchaltflaechen = Schaltflaechensatz(Schaltflaechen)
            ' Remembering is active only for a non-blank key, matching the rule in
            ' clsMeldung.Unterdruecken.
            Dim mitMerken As Boolean = (If(Kennung, "")).Trim <> ""

            ' The sound follows the original MessageBoxIcon, not the mapped symbol. A Question
            ' therefore plays the question sound but shows the information symbol.
            Signalton(Symbol)

            '    Task Dialog aufrufen
            Dim tdErgebnis As eTaskDialogErgebnis
            Using dlg As New frmTaskDialog
                With dlg
                    .Titel = If((If(Titel, "")).Trim = "", "MultiBaseCS", Titel)
                    .Hauptanweisung = If(Hauptanweisung, "")
                    .Symbol = Symbolwert(Symbol)
                    .Inhalt = If(Inhalt, "")
                    .Schaltflaechen = tdSchaltflaechen
                    ' The same division by 256 as in clsMeldung.Vorgabeindex gives a zero-based
                    ' index, e.g. Button3 gives 512 \ 256 = 2.
                    .Vorgabeschaltflaeche = CInt(Vorgabe) \ 256
                    If mitMerken Then .KaestchenText = clsMeldung.cKaestchentext
                End With
                ' Showing goes through Zeige, so display errors end in the fallback MessageBox and
                ' Kein instead of an exception.
                tdErgebnis = Zeige(dlg, Wirt)
                ' Abbrechen never stores the suppression, so cancelling keeps the message active
                ' even with the box ticked.
                If mitMerken AndAlso dlg.KaestchenAngehakt AndAlso tdErgebnis <> eTaskDialogErgebnis.Abbrechen Then
                    clsMeldung.Unterdruecken(Kennung)
                End If
            End Using

            '    Ergebnis zurückgeben
            Return Dialogergebnis(tdErgebnis, tdSchaltflaechen)

        End Function

        ''' <summary>
        ''' Ermittelt den vordefinierten TaskDialog-Schaltflächensatz zu den
        ''' MessageBox-Schaltflächen
        ''' </summary>
        Private Shared Function Schaltflaechensatz(Schaltflaechen As MessageBoxButtons) As eTaskDialogSchaltflaechen
            ' Only these MessageBox sets are mapped. RetryCancel and AbortRetryIgnore both become
            ' Abbrechen plus Wiederholen, so Abort and Ignore can never be returned. Any other
            ' value yields OK only.
            Select Case Schaltflaechen
                Case MessageBoxButtons.OKCancel
                    Return eTaskDialogSchaltflaechen.OK Or eTaskDialogSchaltflaechen.Abbrechen
                Case MessageBoxButtons.YesNo
                    Return eTaskDialogSchaltflaechen.Ja Or eTaskDialogSchaltflaechen.Nein
                Case MessageBoxButtons.YesNoCancel
                    Return eTaskDialogSchaltflaechen.Ja Or
                           eTaskDialogSchaltflaechen.Nein Or
                           eTaskDialogSchaltflaechen.Abbrechen
                Case MessageBoxButtons.RetryCancel,
                     MessageBoxButtons.AbortRetryIgnore
                    Return eTaskDialogSchaltflaechen.Abbrechen Or eTaskDialogSchaltflaechen.Wiederholen
                Case Else
                    Return eTaskDialogSchaltflaechen.OK
            End Select
        End Function

        ''' <summary>
        ''' Ermittelt den passenden Symbolwert zu einem Symbol
        ''' </summary>
        Private Shared Function Symbolwert(Symbol As MessageBoxIcon) As eTaskDialogSymbol
            ' Hand and Stop share Error's value, and Exclamation shares Warning's, so they map the
            ' same way. Question and Asterisk fall through to Information.
            Select Case Symbol
                Case MessageBoxIcon.Error
                    Return eTaskDialogSymbol.Fehler
                Case MessageBoxIcon.Warning
                    Return eTaskDialogSymbol.Warnung
                Case MessageBoxIcon.None
                    Return eTaskDialogSymbol.Keines
                Case Else
                    Return eTaskDialogSymbol.Information
            End Select
        End Function

        ''' <summary>
        ''' Spielt ggfs. einen Signalton abgestimmt auf die Symbolkennung ab
        ''' </summary>
        Private Shared Sub Signalton(Symbol As MessageBoxIcon)
            ' Sound errors are ignored so they never prevent the dialog. None, and any icon not
            ' listed, plays no sound. Under Mono a system sound without an audio device never ends
            ' and keeps a processor busy, so Mono plays none.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Exit Sub
            Try
                Select Case Symbol
                    Case MessageBoxIcon.Error
                        System.Media.SystemSounds.Hand.Play()
                    Case MessageBoxIcon.Warning
                        System.Media.SystemSounds.Exclamation.Play()
                    Case MessageBoxIcon.Question
                        System.Media.SystemSounds.Question.Play()
                    Case MessageBoxIcon.Information
                        System.Media.SystemSounds.Asterisk.Play()
                End Select
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Ermittelt das DialogResult (Standard-Windows) zum Ergebnis des TaskDialogs
        ''' </summary>
        Private Shared Function Dialogergebnis(Ergebnis As eTaskDialogErgebnis, Schaltflaechen As eTaskDialogSchaltflaechen) As DialogResult
            ' Schliessen counts as OK.
            Select Case Ergebnis
                Case eTaskDialogErgebnis.OK, eTaskDialogErgebnis.Schliessen : Return DialogResult.OK
                Case eTaskDialogErgebnis.Abbrechen : Return DialogResult.Cancel
                Case eTaskDialogErgebnis.Wiederholen : Return DialogResult.Retry
                Case eTaskDialogErgebnis.Ja : Return DialogResult.Yes
                Case eTaskDialogErgebnis.Nein : Return DialogResult.No
                ' Any other result, such as Kein or Wirtsfehler, is treated as a dismissal and
                ' mapped to the most cautious button present: Cancel, then No, then OK. For
                ' example, Ja/Nein with a disposed host gives No.
                Case Else
                    If Schaltflaechen.HasFlag(eTaskDialogSchaltflaechen.Abbrechen) Then
                        Return DialogResult.Cancel
                    ElseIf Schaltflaechen.HasFlag(eTaskDialogSchaltflaechen.Nein) Then
                        Return DialogResult.No
                    Else
                        Return DialogResult.OK
                    End If
            End Select
        End Function

        '    -----------------------------------------------------------------------
        '    Vereinfachte Aufrufe, die alle denselben Titel zeigen
        '    -----------------------------------------------------------------------

        ''' <summary>
        ''' Standard-Meldung anzeigen
        ''' </summary>
        ''' <param name="Wirt">Welches Fenster wird als Wirt der Meldung gewünscht</param>
        ''' <param name="Hauptanweisung">Anzuzeigender Text (stark hervorgehoben)</param>
        ''' <param name="Inhalt">Anzuzeigender Hauptinhalt</param>
        Public Shared Sub ZeigeHinweis(Wirt As Object, Hauptanweisung As String, Optional Inhalt As String = "")
            ' An empty Inhalt is passed through. The remaining parameters keep their defaults,
            ' including width 250.
            Zeige(Wirt, "MultiBaseCS", Hauptanweisung, eTaskDialogSymbol.Information, Inhalt, eTaskDialogSchaltflaechen.OK)
        End Sub

        ''' <summary>
        ''' Warnung anzeigen
        ''' </summary>
        ''' <param name="Wirt">Welches Fenster wird als Wirt der Meldung gewünscht</param>
        ''' <param name="Hauptanweisung">Anzuzeigender Text (stark hervorgehoben)</param>
        ''' <param name="Inhalt">Anzuzeigender Hauptinhalt</param>
        Public Shared Sub ZeigeWarnung(Wirt As Object, Hauptanweisung As String, Optional Inhalt As String = "")
            Zeige(Wirt, "MultiBaseCS", Hauptanweisung, eTaskDialogSymbol.Warnung, Inhalt, eTaskDialogSchaltflaechen.OK)
        End Sub

        ''' <summary>
        ''' Zeigt eine Frage, die mit Ja/Nein zu beantworten ist und Rückgabe ob die Frage
        ''' bejaht wurde
        ''' </summary>
        ''' <param name="Wirt">Welches Fenster wird als Wirt der Meldung gewünscht</param>
        ''' <param name="Hauptanweisung">Anzuzeigender Text (stark hervorgehoben)</param>
        ''' <param name="Inhalt">Anzuzeigender Hauptinhalt</param>
        ''' <returns>Frage mit 'Ja' beantwortet?</returns>
        Public Shared Function ZeigeFrage(Wirt As Object, Hauptanweisung As String, Optional Inhalt As String = "") As Boolean
            ' Kein and Wirtsfehler also give False, so a failed display never counts as a yes.
            Return Zeige(Wirt, "MultiBaseCS", Hauptanweisung, eTaskDialogSymbol.Warnung, Inhalt, eTaskDialogSchaltflaechen.Ja Or eTaskDialogSchaltflaechen.Nein) = eTaskDialogErgebnis.Ja
        End Function

        ''' <summary>
        ''' Zeigt eine Ausnahme mit innerer Abfolge und Aufrufliste
        ''' </summary>
        ''' <param name="Wirt">Welches Fenster wird als Wirt der Meldung gewünscht</param>
        ''' <param name="Ausnahme">Anzuzeigende Ausnahme</param>
        ''' <param name="Hauptanweisung">Evtl. vorweg anzuzeigende Hauptanweisung
        ''' (ohne Angabe wird die Meldung der Ausnahme verwendet)</param>
        Public Shared Sub ZeigeFehler(Wirt As Object, Ausnahme As Exception, Optional Hauptanweisung As String = "")

            ' A null exception shows nothing and returns silently.
            If Ausnahme Is Nothing Then Return
            Dim sHauptanweisung As String = (If(Hauptanweisung, "")).Trim
            Dim sInhalt As String = Ausnahme.Message
            ' Without a main instruction, the exception message moves there and the content is
            ' cleared, so the message is not shown twice.
            If sHauptanweisung = "" Then
                sHauptanweisung = Ausnahme.Message
                sInhalt = ""
            End If

            Dim sInnereAbfolge As New System.Text.StringBuilder
            Dim aiAusnahme As Exception = Ausnahme.InnerException
            ' This collects one line per inner exception, outermost first. The outer exception's
            ' own message is not repeated here.
            While aiAusnahme IsNot Nothing
                sInnereAbfolge.AppendLine(aiAusnahme.Message)
                aiAusnahme = aiAusnahme.InnerException
            End While

            ' Only the outer exception's stack trace is added. It is empty for an exception that
            ' was never thrown, and in that case it is skipped.
            If (If(Ausnahme.StackTrace, "")).Trim <> "" Then
                ' An empty line separates the inner messages from the stack trace only when there
                ' are inner messages.
                If sInnereAbfolge.Length > 0 Then sInnereAbfolge.AppendLine()
                sInnereAbfolge.Append(Ausnahme.StackTrace)
            End If

            ' The inner messages and stack trace go into the collapsed extended information. Width
            ' 270 is wider than the default 250.
            Zeige(Wirt, "MultiBaseCS", sHauptanweisung, eTaskDialogSymbol.Fehler, sInhalt, eTaskDialogSchaltflaechen.OK, sInnereAbfolge.ToString, 270)

        End Sub

    End Class

End Namespace
