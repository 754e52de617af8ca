Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Microsoft.Win32

Namespace DevEx

    ''' <summary>
    ''' MessageBox-Ersatz mit einheitlicher Breite für normale Meldungen und Warnungen
    ''' </summary>
    ''' <remarks>
    ''' Die Textbreite ist auf <see cref="cZeilenbreiteInSchrifthoehen"/> Schrifthöhen
    ''' begrenzt. Längere Texte werden automatisch umgebrochen.
    ''' </remarks>
    Public NotInheritable Class clsMeldung

        '    ---------------------------------------------------------------------------
        '    Konstanten
        '    ---------------------------------------------------------------------------

        ''' <summary>
        ''' Maximale Textbreite des Dialogs, gerechnet in Schrifthöhen
        ''' </summary>
        Private Const cZeilenbreiteInSchrifthoehen As Integer = 23

        ''' <summary>
        ''' Registry-Ablage für die mit "merken" unterdrückten Meldungen
        ''' </summary>
        Private Const cRegistrySchluessel As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\DontShowMeThisDialogAgain"

        ''' <summary>
        ''' Registry-Wert zum Unterdrücken der Meldung
        ''' </summary>
        Private Const cRegistryWertUnterdrueckt As String = "NO"

        ''' <summary>
        ''' Standard-Beschriftung des Kontrollkästchens zum endgültigen Unterdrücken
        ''' einer Meldung
        ''' </summary>
        Friend Const cKaestchentext As String = "Diesen Dialog nicht mehr anzeigen"

        '    ---------------------------------------------------------------------------
        '    Konstruktor
        '    ---------------------------------------------------------------------------

        ''' <summary>
        ''' Private Konstruktor - es sind nur statische Funktionen verfügbar
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

        '    -----------------------------------------------------------------------
        '    Überladungen der Zeige-Funktion, die an der Syntax von MessageBox
        '    orientiert sind.
        '    -----------------------------------------------------------------------

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Text">Text der Meldung</param>
        ''' <returns>Gedrückte Schaltfläche (immer OK)</returns>
        Public Shared Function Zeige(Text As String) As DialogResult
            Return Zeige(Nothing, Text, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <returns>Gedrückte Schaltfläche (immer OK)</returns>
        Public Shared Function Zeige(Text As String, Titel As String) As DialogResult
            Return Zeige(Nothing, Text, Titel, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <returns>Gedrückte Schaltfläche</returns>
        Public Shared Function Zeige(Text As String, Titel As String, Schaltflaechen As MessageBoxButtons) As DialogResult
            Return Zeige(Nothing, Text, Titel, Schaltflaechen, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <param name="Symbol">Symbol, das die Art der Meldung andeutet</param>
        ''' <returns>Gedrückte Schaltfläche</returns>
        Public Shared Function Zeige(Text As String, Titel As String, Schaltflaechen As MessageBoxButtons, Symbol As MessageBoxIcon) As DialogResult
            Return Zeige(Nothing, Text, Titel, Schaltflaechen, Symbol, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <param name="Symbol">Symbol, das die Art der Meldung andeutet</param>
        ''' <param name="Vorgabe">Vorgabe-Schaltfläche</param>
        ''' <returns>Gedrückte Schaltfläche</returns>
        Public Shared Function Zeige(Text As String, Titel As String, Schaltflaechen As MessageBoxButtons, Symbol As MessageBoxIcon, Vorgabe As MessageBoxDefaultButton) As DialogResult
            Return Zeige(Nothing, Text, Titel, Schaltflaechen, Symbol, Vorgabe)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Wirt">Wirt der Meldung</param>
        ''' <param name="Text">Text der Meldung</param>
        ''' <returns>Gedrückte Schaltfläche (immer OK)</returns>
        Public Shared Function Zeige(Wirt As IWin32Window, Text As String) As DialogResult
            Return Zeige(Wirt, Text, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Wirt">Wirt der Meldung</param>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <returns>Gedrückte Schaltfläche (immer OK)</returns>
        Public Shared Function Zeige(Wirt As IWin32Window, Text As String, Titel As String) As DialogResult
            Return Zeige(Wirt, Text, Titel, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Wirt">Wirt der Meldung</param>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <returns>Gedrückte Schaltfläche</returns>
        Public Shared Function Zeige(Wirt As IWin32Window, Text As String, Titel As String, Schaltflaechen As MessageBoxButtons) As DialogResult
            Return Zeige(Wirt, Text, Titel, Schaltflaechen, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen
        ''' </summary>
        ''' <param name="Wirt">Wirt der Meldung</param>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <param name="Symbol">Symbol, das die Art der Meldung andeutet</param>
        ''' <returns>Gedrückte Schaltfläche</returns>
        Public Shared Function Zeige(Wirt As IWin32Window, Text As String, Titel As String, Schaltflaechen As MessageBoxButtons, Symbol As MessageBoxIcon) As DialogResult
            Return Zeige(Wirt, Text, Titel, Schaltflaechen, Symbol, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>
        ''' Meldung anzeigen - Zentraler Einstieg ohne Sonderbehandlung des Kontrollkästchens
        ''' zum endgültigen Unterdrücken
        ''' </summary>
        ''' <param name="Wirt">Wirt der Meldung</param>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <param name="Symbol">Symbol, das die Art der Meldung andeutet</param>
        ''' <param name="Vorgabe">Vorgabe-Schaltfläche</param>
        ''' <returns>Gedrückte Schaltfläche</returns>
        Public Shared Function Zeige(Wirt As IWin32Window, Text As String, Titel As String, Schaltflaechen As MessageBoxButtons, Symbol As MessageBoxIcon, Vorgabe As MessageBoxDefaultButton) As DialogResult
            ' This check runs before any dialog object is built, so a process without a desktop
            ' (such as a service) gets an exception carrying the message text instead of blocking
            ' on a window nobody can answer.
            OhneDesktopAbbrechen(Text)
            ' Null text and title become empty strings. The WinForms button and icon values are
            ' converted to their DevExpress equivalents, and the default button becomes a
            ' zero-based index.
            Dim args As New XtraMessageBoxArgs(Wirt, If(Text, ""), If(Titel, ""), XtraMessageBox.MessageBoxButtonsToDialogResults(Schaltflaechen), XtraMessageBox.MessageBoxIconToIcon(Symbol), Vorgabeindex(Vorgabe))
            ' The system sound follows the icon value passed in, so MessageBoxIcon.None plays no
            ' icon-specific sound.
            args.MessageBeepSound = Symbol
            ' The dialog is disposed after ShowMessageBoxDialog returns, so anything read from it
            ' must be read inside this block.
            Using dlg As New Meldungsfenster
                Return dlg.ShowMessageBoxDialog(args)
            End Using
        End Function

        ''' <summary>
        ''' Meldung anzeigen, die per Kontrollkästchen endgültig unterdrückt werden kann.
        ''' Ist die Meldung unterdrückt, wird sie nicht angezeigt und stattdessen die
        ''' bereitzustellende Rückgabe (<paramref name="Unterdrueckt"/>) geliefert
        ''' </summary>
        ''' <param name="Wirt">Wirt der Meldung</param>
        ''' <param name="Text">Text der Meldung</param>
        ''' <param name="Titel">Überschrift des Meldungsfensters</param>
        ''' <param name="Schaltflaechen">Standard-Schaltflächen</param>
        ''' <param name="Symbol">Symbol, das die Art der Meldung andeutet</param>
        ''' <param name="Kennung">Eindeutige Kennung der zu merkenden Meldung</param>
        ''' <param name="Unterdrueckt">Rückgabe bei Unterdrückung</param>
        ''' <returns>Gedrückte Schaltfläche</returns>
        Public Shared Function ZeigeMitMerken(Wirt As IWin32Window, Text As String, Titel As String, Schaltflaechen As MessageBoxButtons, Symbol As MessageBoxIcon, Kennung As String, Unterdrueckt As DialogResult) As DialogResult
            ' The suppression check comes before the desktop check, so a suppressed message
            ' returns its stored result even in a non-interactive process.
            If IstUnterdrueckt(Kennung) Then Return Unterdrueckt

            OhneDesktopAbbrechen(Text)
            ' The default button is always index 0, the first button, because this overload takes
            ' no default-button parameter.
            Dim args As New XtraMessageBoxArgs(Wirt, If(Text, ""), If(Titel, ""), XtraMessageBox.MessageBoxButtonsToDialogResults(Schaltflaechen), XtraMessageBox.MessageBoxIconToIcon(Symbol), 0)
            args.MessageBeepSound = Symbol
            args.DoNotShowAgainCheckBoxVisible = True
            args.DoNotShowAgainCheckBoxText = cKaestchentext
            Using dlg As New Meldungsfenster
                Dim ergebnis As DialogResult = dlg.ShowMessageBoxDialog(args)
                ' The checkbox state is read before the form is disposed. A ticked box combined
                ' with Cancel is not stored, so a cancelled message appears again on the next
                ' call.
                If dlg.NichtMehrAnzeigen AndAlso ergebnis <> DialogResult.Cancel Then Unterdruecken(Kennung)
                Return ergebnis
            End Using
        End Function

        '    ---------------------------------------------------------------------------
        '    Hilfsroutinen
        '    ---------------------------------------------------------------------------

        ''' <summary>
        ''' Ohne Desktop ist keine Bedienung mehr möglich - in diesem Fall wird die
        ''' Verarbeitung durch Ausnahme abgebrochen, um nicht auf Eingaben zu warten
        ''' </summary>
        ''' <param name="Text">Text der zugehörigen Meldung (wird als Ursache mitgegeben)</param>
        Friend Shared Sub OhneDesktopAbbrechen(Text As String)
            ' UserInteractive is false when no desktop is available, so only that case throws.
            If SystemInformation.UserInteractive OrElse (If(Environment.GetEnvironmentVariable("DISPLAY"), "") <> "") Then Return
            Throw New InvalidOperationException(If(Text, ""))
        End Sub

        ''' <summary>
        ''' Gibt an, ob eine Meldung durch einen Registry-Eintrag unterdrückt ist
        ''' </summary>
        ''' <param name="Kennung">Eindeutige Kennung der Meldung</param>
        Friend Shared Function IstUnterdrueckt(Kennung As String) As Boolean
            ' A blank or null key never counts as suppressed, so such a message is always shown.
            If (If(Kennung, "")).Trim = "" Then Return False
            Try
                ' The key is opened read-only. If it is absent, nothing has been suppressed yet.
                Using oKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(cRegistrySchluessel, False)
                    If oKey Is Nothing Then Return False
                    ' Only the presence of a value named after the key matters. Its data is not
                    ' compared, so any value under that name suppresses the message.
                    Return oKey.GetValue(Kennung) IsNot Nothing
                End Using
            Catch ex As Exception
                ' Any registry read failure counts as not suppressed, so the message is shown
                ' rather than silently skipped.
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Unterdrückt eine Meldung in der Registry
        ''' </summary>
        ''' <param name="Kennung">Eindeutige Kennung der Meldung</param>
        Friend Shared Sub Unterdruecken(Kennung As String)
            ' A blank key is never written, which keeps IstUnterdrueckt and this method consistent
            ' for empty keys.
            If (If(Kennung, "")).Trim = "" Then Return
            Try
                ' CreateSubKey opens the key for writing, or creates it under HKCU if missing.
                ' Write failures are ignored, so the message simply appears again next time.
                Using oKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(cRegistrySchluessel)
                    oKey.SetValue(Kennung, cRegistryWertUnterdrueckt, RegistryValueKind.String)
                End Using
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Ermittelt aus dem Vorgabe-Button die Indexnummer für DevEx
        ''' </summary>
        Private Shared Function Vorgabeindex(Vorgabe As MessageBoxDefaultButton) As Integer
            ' MessageBoxDefaultButton values are multiples of 256 (Button1 = 0, Button2 = 256,
            ' Button3 = 512). Integer division gives the zero-based index, e.g. Button2 gives 256
            ' \ 256 = 1.
            Return CInt(Vorgabe) \ 256
        End Function

        '    ---------------------------------------------------------------------------
        '    Meldungsfenster - Feste Breite
        '    ---------------------------------------------------------------------------

        ''' <summary>
        ''' Interne Klasse, die die feste Textbreite der Meldung implementiert
        ''' </summary>
        Private NotInheritable Class Meldungsfenster
            Inherits XtraMessageBoxForm

            ''' <summary>
            ''' Gibt zurück, ob die Meldung per Kontrollkästchen endgültig unterdrückt
            ''' werden soll
            ''' </summary>
            Friend ReadOnly Property NichtMehrAnzeigen As Boolean
                Get
                    ' This is only meaningful after the dialog has closed and before it is
                    ' disposed.
                    Return GetDoNotShowAgainControlState()
                End Get
            End Property

            ''' <summary>
            ''' Berechnet die Textgröße mit einer auf
            ''' <see cref="cZeilenbreiteInSchrifthoehen"/> Schrifthöhen begrenzten
            ''' Breite - längere Texte werden umbrochen
            ''' </summary>
            ''' <param name="maxTextWidth">Maximal für den Text zur Verfügung stehende Breite</param>
            ''' <param name="maxTextHeight">Maximal für den Text zur Verfügung stehende Höhe</param>
            ''' <returns>Größe des Textfeldes in Pixel</returns>
            Protected Overrides Function CalcSimpleTextSize(maxTextWidth As Integer, maxTextHeight As Integer) As System.Drawing.Size
                ' The width cap scales with the font. For example, a 16-pixel font height allows
                ' 16 × 23 = 368 pixels.
                Dim maxBreite As Integer = Font.Height * cZeilenbreiteInSchrifthoehen
                ' A non-positive product, such as from a zero font height, would leave no room for
                ' text, so the base limit is used instead.
                If maxBreite < 1 Then maxBreite = maxTextWidth
                ' The smaller of the two limits wins, so the cap never widens the text beyond what
                ' the base form allows.
                Return MyBase.CalcSimpleTextSize(Math.Min(maxTextWidth, maxBreite), maxTextHeight)
            End Function

        End Class

    End Class

End Namespace
