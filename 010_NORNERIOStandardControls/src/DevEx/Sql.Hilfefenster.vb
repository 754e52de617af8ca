Namespace DevEx
''' <summary>
''' Ein Hilfe-Eintrag – was in der Liste erscheint, was in den Text kommt und was erläutert
''' wird.
''' </summary>
Public Class SqlHilfeEintrag

    ''' <summary>
    ''' Nothing becomes an empty string, so filtering and the explanation label never see Nothing.
    ''' </summary>
    Public Sub New(Anzeige As String, Einfuegen As String, Erlaeuterung As String)
        _Anzeige = If(Anzeige Is Nothing, "", Anzeige)
        _Einfuegen = If(Einfuegen Is Nothing, "", Einfuegen)
        _Erlaeuterung = If(Erlaeuterung Is Nothing, "", Erlaeuterung)
    End Sub

    ''' <summary>Was in der Liste erscheint.</summary>
    Public ReadOnly Property Anzeige() As String
        Get
            Return _Anzeige
        End Get
    End Property
    Private ReadOnly _Anzeige As String

    ''' <summary>Der Text, der bei der Auswahl eingefügt wird.</summary>
    Public ReadOnly Property Einfuegen() As String
        Get
            Return _Einfuegen
        End Get
    End Property
    Private ReadOnly _Einfuegen As String

    ''' <summary>Die kurze Erläuterung zum Eintrag – wird unter der Liste angezeigt.</summary>
    Public ReadOnly Property Erlaeuterung() As String
        Get
            Return _Erlaeuterung
        End Get
    End Property
    Private ReadOnly _Erlaeuterung As String

    ''' <summary>
    ''' The list box shows each entry by this text, and Filtern compares against the same Anzeige.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _Anzeige
    End Function

End Class

''' <summary>
''' Ein kleines, nicht fokussierbares Anzeigefenster für die SQL-Eingabehilfe. Ausgewählt
''' wird nicht aus der Liste heraus, sondern der Text wird weitergetippt – das Fenster
''' filtert mit. Der <see cref="SqlEditor"/> steuert es von außen; unter der Liste steht
''' eine kurze Erläuterung zum gewählten Eintrag.
''' </summary>
Partial Public Class SqlHilfefenster
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        MyBase.New()

        ' No border, no taskbar button and manual placement: the caller sets Location before
        ' showing the window.
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        Size = New Size(320, 190)

        _Liste = New DevExpress.XtraEditors.ListBoxControl
        _Liste.Dock = DockStyle.Fill
        _Liste.HorizontalScrollbar = True

        _Erlaeuterung = New DevExpress.XtraEditors.LabelControl
        _Erlaeuterung.Dock = DockStyle.Bottom
        ' With a fixed height, a long explanation wraps inside 38 pixels instead of resizing the
        ' window.
        _Erlaeuterung.Height = 38
        _Erlaeuterung.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        _Erlaeuterung.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        _Erlaeuterung.Padding = New Padding(4, 3, 4, 3)

        _Rand = New DevExpress.XtraEditors.PanelControl
        _Rand.Dock = DockStyle.Fill
        _Rand.Padding = New Padding(1)
        ' The list is added before the Bottom label. WinForms docks the last-added control first,
        ' so the label takes its strip and the list fills the rest. In the reverse order the list
        ' would cover the label.
        _Rand.Controls.Add(_Liste)
        _Rand.Controls.Add(_Erlaeuterung)
        Controls.Add(_Rand)

        AddHandler _Liste.SelectedIndexChanged, AddressOf AuswahlGewechselt

    End Sub

    ''' <summary>Das Fenster wird angezeigt, ohne den Fokus zu nehmen.</summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            ' Keyboard focus stays in the editor, so typing keeps filtering instead of landing in
            ' this window.
            Return True
        End Get
    End Property

    ''' <summary>Die Liste wird vollständig übergeben – gefiltert wird hier.</summary>
    Public Sub Fuellen(Eintraege As List(Of SqlHilfeEintrag), Anfangstext As String)
        ' The list is kept by reference, not copied, and Nothing is treated as an empty list.
        _Alle = If(Eintraege, New List(Of SqlHilfeEintrag))
        Filtern(Anfangstext)
    End Sub

    ''' <summary>Filtert die Liste auf die Einträge, die mit dem Anfangstext beginnen (ohne Rücksicht auf die Groß-/Kleinschreibung).</summary>
    Public Sub Filtern(Anfangstext As String)
        Dim Schreibung As String = If(Anfangstext, "")
        _Liste.BeginUpdate()
        Try
            _Liste.Items.Clear()
            For Each Eintrag As SqlHilfeEintrag In _Alle
                ' An empty text shows every entry.
                If Schreibung.Length = 0 OrElse Eintrag.Anzeige.StartsWith(Schreibung, StringComparison.OrdinalIgnoreCase) Then
                    _Liste.Items.Add(Eintrag)
                End If
            Next Eintrag
        Finally
            _Liste.EndUpdate()
        End Try
        ' The first match is preselected, so an entry can be taken without moving the selection.
        If _Liste.ItemCount > 0 Then _Liste.SelectedIndex = 0
        ' Called directly, so the explanation is refreshed even when the list is empty and nothing
        ' is selected.
        AuswahlGewechselt(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Die Anzahl der gerade angezeigten Einträge.</summary>
    Public ReadOnly Property Anzahl() As Integer
        Get
            Return _Liste.ItemCount
        End Get
    End Property

    ''' <summary>Geht Schritte in der Auswahl weiter – negativ nach oben. Bleibt an den Listenenden stehen.</summary>
    Public Sub Weiter(Schritte As Integer)
        If _Liste.ItemCount = 0 Then Exit Sub
        ' With no selection the index is -1, so Weiter(1) selects the first entry. The result is
        ' clamped: with 3 entries, Weiter(5) lands on index 2.
        Dim Stelle As Integer = _Liste.SelectedIndex + Schritte
        Stelle = Math.Max(0, Math.Min(_Liste.ItemCount - 1, Stelle))
        _Liste.SelectedIndex = Stelle
    End Sub

    ''' <summary>Gibt den einzufügenden Text des ausgewählten Eintrags zurück – Nothing, wenn kein Eintrag gewählt ist.</summary>
    Public Function Auswahl() As String
        Dim Eintrag As SqlHilfeEintrag = TryCast(_Liste.SelectedItem, SqlHilfeEintrag)
        ' An entry's Einfuegen is never Nothing, though it may be empty. Nothing here always means
        ' no selection.
        If Eintrag Is Nothing Then Return Nothing
        Return Eintrag.Einfuegen
    End Function

    Private Sub AuswahlGewechselt(sender As Object, e As EventArgs)
        Dim Eintrag As SqlHilfeEintrag = TryCast(_Liste.SelectedItem, SqlHilfeEintrag)
        _Erlaeuterung.Text = If(Eintrag Is Nothing, "", Eintrag.Erlaeuterung)
    End Sub

    ''' <summary>
    ''' Starts empty so Filtern works before the first Fuellen.
    ''' </summary>
    Private _Alle As List(Of SqlHilfeEintrag) = New List(Of SqlHilfeEintrag)

End Class

End Namespace
