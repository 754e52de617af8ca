' Builds a task-dialog-style window from its properties when it loads, and reports which button
' closed it. Aufbauen lays out a two-column table on each load: the symbol goes in column 0, and
' the main instruction, content, expandable details, check box, button row and footer are stacked
' in column 1. Each button carries its eTaskDialogErgebnis in Tag, which Knopf_Click copies into
' Ergebnis. OnFormClosed writes the check box state back to KaestchenAngehakt, and turns a close
' without any button into Abbrechen when that button was requested. Callers set the properties
' before showing the form and read Ergebnis and KaestchenAngehakt afterwards.
Namespace DevEx

    ''' <summary>
    ''' Eigener Task-Dialog (Hauptanweisung, Inhalt, aufklappbare erweiterte Information,
    ''' Kontrollkästchen, Schaltflächen, Fußtext), angezeigt über clsTaskDialog.Zeige.
    ''' </summary>
    Public Class frmTaskDialog
        Inherits Form

#Region "Eigenschaften"

        Public Property Titel As String = "MultiBaseCS"
        Public Property Hauptanweisung As String = ""
        Public Property Symbol As eTaskDialogSymbol = eTaskDialogSymbol.Information
        Public Property Inhalt As String = ""
        ''' <summary>
        ''' Flags may be combined. Keine still shows an OK button, and Vorgabeschaltflaeche indexes
        ''' only the buttons actually shown.
        ''' </summary>
        Public Property Schaltflaechen As eTaskDialogSchaltflaechen = eTaskDialogSchaltflaechen.OK
        Public Property ErweiterteInformation As String = ""
        ''' <summary>Breite des Dialogs in Dialogeinheiten (wie beim TaskDialog)</summary>
        Public Property Breite As Integer = 250
        Public Property Fusstext As String = ""
        Public Property Fusssymbol As eTaskDialogSymbol = eTaskDialogSymbol.Information
        ''' <summary>Erweiterte Information beim Start aufgeklappt</summary>
        Public Property AufgeklapptStart As Boolean
        ''' <summary>Nullbasierter Index der Vorgabe-Schaltfläche</summary>
        Public Property Vorgabeschaltflaeche As Integer
        ''' <summary>Text des Kontrollkästchens; leer = kein Kontrollkästchen</summary>
        Public Property KaestchenText As String = ""
        Public Property KaestchenAngehakt As Boolean

        ''' <summary>
        ''' Stays Kein until a button is clicked; OnFormClosed may then replace Kein with Abbrechen.
        ''' </summary>
        Private _Ergebnis As eTaskDialogErgebnis = eTaskDialogErgebnis.Kein
        ''' <summary>Geklickte Schaltfläche (Kein, solange keine geklickt wurde)</summary>
        Public ReadOnly Property Ergebnis As eTaskDialogErgebnis
            Get
                Return _Ergebnis
            End Get
        End Property

#End Region

#Region "Aufbau"

        ''' <summary>
        ''' These controls are created once and reused, so Aufbauen reconfigures them on every load
        ''' instead of creating new ones. _Knoepfe holds the shown buttons in display order for
        ''' choosing the default and cancel button.
        ''' </summary>
        Private ReadOnly _Details As New TextBox
        Private ReadOnly _DetailsKnopf As New Button
        Private ReadOnly _Kaestchen As New CheckBox
        Private ReadOnly _Knoepfe As New List(Of Button)

        Public Sub New()
            MyBase.New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
        End Sub

        ''' <summary>
        ''' Layout happens here rather than in the constructor, so that properties set after New but
        ''' before showing take effect.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            Aufbauen()
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' Maps the symbol to a standard system icon. Keines and any value not listed give Nothing,
        ''' which leaves the picture out entirely.
        ''' </summary>
        Private Shared Function Bild(Wert As eTaskDialogSymbol) As Icon
            Select Case Wert
                Case eTaskDialogSymbol.Keines : Return Nothing
                Case eTaskDialogSymbol.Fehler, eTaskDialogSymbol.Schild_Stopp_Rot : Return SystemIcons.Error
                Case eTaskDialogSymbol.Warnung, eTaskDialogSymbol.Schild_Warnung_Gelb : Return SystemIcons.Warning
                Case eTaskDialogSymbol.Information : Return SystemIcons.Information
                Case eTaskDialogSymbol.Schild, eTaskDialogSymbol.Schild_Admin_Blau, eTaskDialogSymbol.Schild_Admin_Grau, eTaskDialogSymbol.Schild_OK_Gruen : Return SystemIcons.Shield
                Case Else : Return Nothing
            End Select
        End Function

        Private Sub Aufbauen()
            ' Clearing first lets the form be laid out again without duplicating controls or
            ' buttons.
            Controls.Clear()
            _Knoepfe.Clear()
            Text = If(Titel, "")

            ' Dialogeinheiten in Pixel: eine horizontale Einheit ist ein Viertel der mittleren Zeichenbreite
            Dim iZeichen As Integer = Math.Max(1, TextRenderer.MeasureText("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", Font).Width \ 52)
            ' Worked example: if the 52 letters measure 312 px, iZeichen is 6, and Breite 250
            ' gives 250*6\4 = 375 px. Breite 100 would give 150, which is raised to the 200 px
            ' minimum.
            Dim iBreite As Integer = Math.Max(200, Breite * iZeichen \ 4)

            ' Column 0 holds only the symbol and the start of the footer. All text rows go into
            ' column 1, counted by iZeile, so a part without content leaves no empty row.
            Dim oTabelle As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .Dock = DockStyle.Fill, .Padding = New Padding(10)}
            oTabelle.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            oTabelle.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))

            Dim oSymbol = Bild(Symbol)
            If oSymbol IsNot Nothing Then
                oTabelle.Controls.Add(New PictureBox With {.Image = oSymbol.ToBitmap, .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(0, 0, 10, 0)}, 0, 0)
            End If

            Dim iZeile As Integer = 0
            If (If(Hauptanweisung, "")).Trim <> "" Then
                ' MaximumSize with height 0 caps the width at iBreite and lets the label wrap and
                ' grow downward.
                oTabelle.Controls.Add(New Label With {.Text = Hauptanweisung, .AutoSize = True, .MaximumSize = New Size(iBreite, 0), .Font = New Font(Font.FontFamily, Font.Size * 1.25F, FontStyle.Bold)}, 1, iZeile)
                iZeile += 1
            End If
            If (If(Inhalt, "")).Trim <> "" Then
                oTabelle.Controls.Add(New Label With {.Text = Inhalt, .AutoSize = True, .MaximumSize = New Size(iBreite, 0), .Margin = New Padding(3, 8, 3, 3)}, 1, iZeile)
                iZeile += 1
            End If
            If (If(ErweiterteInformation, "")).Trim <> "" Then
                _DetailsKnopf.AutoSize = True
                ' Removing before adding keeps a single Click handler on the reused button when
                ' the dialog is laid out more than once.
                RemoveHandler _DetailsKnopf.Click, AddressOf DetailsKnopf_Click
                AddHandler _DetailsKnopf.Click, AddressOf DetailsKnopf_Click
                oTabelle.Controls.Add(_DetailsKnopf, 1, iZeile)
                iZeile += 1
                _Details.Multiline = True
                _Details.ReadOnly = True
                _Details.ScrollBars = ScrollBars.Vertical
                ' Turns CRLF into LF and then every LF into CRLF. Text with bare LF then breaks
                ' lines in the multiline TextBox, while existing CRLF pairs stay single.
                _Details.Text = ErweiterteInformation.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
                _Details.Size = New Size(iBreite, 120)
                oTabelle.Controls.Add(_Details, 1, iZeile)
                iZeile += 1
                Aufklappen(AufgeklapptStart)
            End If
            If (If(KaestchenText, "")).Trim <> "" Then
                _Kaestchen.Text = KaestchenText
                _Kaestchen.AutoSize = True
                _Kaestchen.Checked = KaestchenAngehakt
                oTabelle.Controls.Add(_Kaestchen, 1, iZeile)
                iZeile += 1
            End If

            ' Schaltflächen in der Reihenfolge des TaskDialogs; ohne Angabe nur OK
            Dim oLeiste As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.LeftToRight, .Anchor = AnchorStyles.Right, .Margin = New Padding(0, 10, 0, 0)}
            Dim tdSatz As eTaskDialogSchaltflaechen = Schaltflaechen
            ' With no button flag the dialog still gets OK, so it always has a button to close it.
            If tdSatz = eTaskDialogSchaltflaechen.Keine Then tdSatz = eTaskDialogSchaltflaechen.OK
            ' The call order fixes the display order, which is also the index order used by
            ' Vorgabeschaltflaeche; for example, Ja|Nein|Abbrechen gives indices 0, 1 and 2.
            Knopf(oLeiste, tdSatz, eTaskDialogSchaltflaechen.OK, "OK", eTaskDialogErgebnis.OK)
            Knopf(oLeiste, tdSatz, eTaskDialogSchaltflaechen.Ja, "&Ja", eTaskDialogErgebnis.Ja)
            Knopf(oLeiste, tdSatz, eTaskDialogSchaltflaechen.Nein, "&Nein", eTaskDialogErgebnis.Nein)
            Knopf(oLeiste, tdSatz, eTaskDialogSchaltflaechen.Wiederholen, "&Wiederholen", eTaskDialogErgebnis.Wiederholen)
            Knopf(oLeiste, tdSatz, eTaskDialogSchaltflaechen.Abbrechen, "Abbrechen", eTaskDialogErgebnis.Abbrechen)
            Knopf(oLeiste, tdSatz, eTaskDialogSchaltflaechen.Schliessen, "&Schließen", eTaskDialogErgebnis.Schliessen)
            oTabelle.Controls.Add(oLeiste, 1, iZeile)
            iZeile += 1

            If (If(Fusstext, "")).Trim <> "" Then
                Dim oFuss As New FlowLayoutPanel With {.AutoSize = True, .Margin = New Padding(0, 10, 0, 0)}
                Dim oFussSymbol = Bild(Fusssymbol)
                If oFussSymbol IsNot Nothing Then
                    oFuss.Controls.Add(New PictureBox With {.Image = New Bitmap(oFussSymbol.ToBitmap, 16, 16), .SizeMode = PictureBoxSizeMode.AutoSize})
                End If
                oFuss.Controls.Add(New Label With {.Text = Fusstext, .AutoSize = True, .MaximumSize = New Size(iBreite, 0)})
                ' Placed in column 0 and spanning both columns, the footer starts under the symbol
                ' rather than under the text.
                oTabelle.Controls.Add(oFuss, 0, iZeile)
                oTabelle.SetColumnSpan(oFuss, 2)
            End If

            Controls.Add(oTabelle)

            If _Knoepfe.Count > 0 Then
                ' An index out of range falls back to the first button; for example,
                ' Vorgabeschaltflaeche 5 with only Ja and Nein selects Ja.
                Dim iVorgabe As Integer = If(Vorgabeschaltflaeche >= 0 AndAlso Vorgabeschaltflaeche < _Knoepfe.Count, Vorgabeschaltflaeche, 0)
                AcceptButton = _Knoepfe(iVorgabe)
                ActiveControl = _Knoepfe(iVorgabe)
            End If
            ' Only an Abbrechen button becomes the CancelButton, so the Esc key triggers it.
            Dim oAbbruch = _Knoepfe.FirstOrDefault(Function(k) CType(k.Tag, eTaskDialogErgebnis) = eTaskDialogErgebnis.Abbrechen)
            If oAbbruch IsNot Nothing Then CancelButton = oAbbruch
        End Sub

        Private Sub Knopf(Leiste As FlowLayoutPanel, Satz As eTaskDialogSchaltflaechen, Flag As eTaskDialogSchaltflaechen, Beschriftung As String, Wert As eTaskDialogErgebnis)
            If Not Satz.HasFlag(Flag) Then Return
            ' Tag carries the result value that Knopf_Click reads back. MinimumSize keeps short
            ' captions at least 80 px wide.
            Dim oKnopf As New Button With {.Text = Beschriftung, .Tag = Wert, .MinimumSize = New Size(80, 0), .AutoSize = True}
            AddHandler oKnopf.Click, AddressOf Knopf_Click
            Leiste.Controls.Add(oKnopf)
            _Knoepfe.Add(oKnopf)
        End Sub

        Private Sub Aufklappen(Auf As Boolean)
            _Details.Visible = Auf
            _DetailsKnopf.Text = If(Auf, "Details ausblenden", "Details einblenden")
        End Sub

#End Region

#Region "Ereignisse"

        Private Sub DetailsKnopf_Click(sender As Object, e As EventArgs)
            Aufklappen(Not _Details.Visible)
        End Sub

        Private Sub Knopf_Click(sender As Object, e As EventArgs)
            _Ergebnis = CType(DirectCast(sender, Button).Tag, eTaskDialogErgebnis)
            ' DialogResult is OK for every button; which button was clicked is read from Ergebnis.
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            ' Without check box text no box was shown, so KaestchenAngehakt becomes False even if
            ' it was True before.
            KaestchenAngehakt = _Kaestchen.Checked AndAlso (If(KaestchenText, "")).Trim <> ""
            ' Schließen über die Titelleiste gilt wie beim TaskDialog als Abbrechen, sofern vorhanden
            If _Ergebnis = eTaskDialogErgebnis.Kein AndAlso Schaltflaechen.HasFlag(eTaskDialogSchaltflaechen.Abbrechen) Then _Ergebnis = eTaskDialogErgebnis.Abbrechen
            MyBase.OnFormClosed(e)
        End Sub

#End Region

    End Class

End Namespace
