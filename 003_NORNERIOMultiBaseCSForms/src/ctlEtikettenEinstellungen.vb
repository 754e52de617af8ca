' Presents six label-printing settings in a DevExpress LayoutControl: width in millimetres, font,
' font size, font width, printed rows and sheet orientation. Setting Application fills the choice
' lists once and loads the values from the last session through Lies. The read-only properties
' parse whatever the fields currently hold and fall back to defaults. Pruefen checks the width
' against a limit that depends on orientation, Speichern writes the values back through Schreibe,
' and Uebertragen copies them into a clsEtiketten. Captions sit beside the fields when the width
' allows it, otherwise above them, and this is recalculated on resize and DPI change.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils
Imports DevExpress.XtraLayout

''' <summary>
''' Einstellungen fürs Drucken von Etiketten (Größe, Schriftart, Ausrichtung, ...).
''' </summary>
Public Class ctlEtikettenEinstellungen
    Inherits Global.NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Registry section shared by Lies and Schreibe, so what Speichern writes is what
    ''' Initialisieren reads in the next session.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlEtiketten"

    Private Const cBreiteMin As Integer = 10                    ' mm
    ''' <summary>
    ''' Pruefen uses this limit for portrait sheets (eAusrichtung.Portrait) and the larger one below
    ''' for landscape.
    ''' </summary>
    Private Const cBreiteMaxHochformat As Integer = 180         ' mm
    Private Const cBreiteMaxQuerformat As Integer = 267         ' mm

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Makes Initialisieren run only once: later Application assignments replace _App but neither
    ''' refill the lists nor reload the stored values.
    ''' </summary>
    Private _Initialisiert As Boolean = False

    Private ReadOnly _Layout As LayoutControl
    Private ReadOnly _txtBreite As Eingabe
    Private ReadOnly _cboSchriftart As Eingabe
    Private ReadOnly _cboSizeMode As Eingabe
    Private ReadOnly _cboSchriftbreite As Eingabe
    Private ReadOnly _cboRowMode As Eingabe
    Private ReadOnly _cboAusrichtung As Eingabe
    ''' <summary>
    ''' Rows in creation order; AnordnungAnpassen reads the first entry to know which arrangement is
    ''' currently applied.
    ''' </summary>
    Private ReadOnly _Zeilen As New List(Of LayoutControlItem)

    Private Const cFeldMinBreite As Integer = 115
    Private Const cZeilenZuschlag As Integer = 24
    ''' <summary>
    ''' Gap between caption and field in pixels, used only for the side-by-side arrangement.
    ''' </summary>
    Private Const cTextAbstandLinks As Integer = 10

    ''' <summary>
    ''' Captured from the first row Feldzeile creates, and restored when switching back to captions
    ''' above the fields; -1 means not captured yet.
    ''' </summary>
    Private _TextAbstandOben As Integer = -1  ' ursprünglicher Abstand Beschriftung-Feld bei Anordnung untereinander


    Public Sub New()
        _Layout = New LayoutControl
        _txtBreite = NeuesFeld("txtBreite", "Etikettenbreite", "Breite eines Etiketts in Millimetern", Eingabe.eType.Text)
        ' Only digits can be typed, so Breite parses unless the field is empty; an empty field
        ' yields 0, which Pruefen then rejects.
        _txtBreite.AllowedChars = "0123456789"

        _cboSchriftart = NeuesFeld("cboSchriftart", "Schriftart", "Schriftart auf dem Etikett", Eingabe.eType.List)
        _cboSizeMode = NeuesFeld("cboSizeMode", "Schriftgröße", "Schriftgröße auf dem Etikett", Eingabe.eType.List)
        _cboSchriftbreite = NeuesFeld("cboSchriftbreite", "Schriftbreite", "Breite der Schrift in Prozent; unter 100 gestaucht", Eingabe.eType.List)
        _cboRowMode = NeuesFeld("cboRowMode", "Zu druckende Zeilen", "Auswahl der Zeilen, die gedruckt werden", Eingabe.eType.List)
        _cboAusrichtung = NeuesFeld("cboAusrichtung", "Blattformat", "Hoch- oder Querformat des Etikettenbogens", Eingabe.eType.List)

        ' The fields are created before this point because Feldzeile hands them to the layout,
        ' which is updated in one batch here.
        SuspendLayout()
        _Layout.BeginUpdate()
        Try
            With _Layout
                .Name = "layoutEinstellungen"
                .Dock = DockStyle.Fill

                .Root.GroupBordersVisible = False
                .Root.EnableIndentsWithoutBorders = DefaultBoolean.True
                .Root.TextVisible = False
            End With

            Feldzeile("itemBreite", "&Breite (mm)", _txtBreite)
            Feldzeile("itemSchriftart", "Schriftar&t", _cboSchriftart)
            Feldzeile("itemSizeMode", "&Schriftgröße", _cboSizeMode)
            Feldzeile("itemSchriftbreite", "Schriftbr&eite", _cboSchriftbreite)
            Feldzeile("itemRowMode", "&Zeilen", _cboRowMode)
            Feldzeile("itemAusrichtung", "Bl&attformat", _cboAusrichtung)

            ' Fills the remaining height so the six rows stay at the top of the control.
            _Layout.Root.AddItem(New EmptySpaceItem With {.Name = "itemRest"})
        Finally
            _Layout.EndUpdate()
        End Try
        Controls.Add(_Layout)
        Name = "ctlEtikettenEinstellungen"
        ResumeLayout(False)

        ' Subscribed only after all rows exist; the call below does nothing while the layout still
        ' has zero width.
        AddHandler _Layout.SizeChanged, AddressOf Layout_SizeChanged
        AnordnungAnpassen()
    End Sub

    Private Sub Layout_SizeChanged(sender As Object, e As EventArgs)
        AnordnungAnpassen()
    End Sub

    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)
        AnordnungAnpassen()   ' Anordnung nach DPI-Wechsel neu berechnen
    End Sub

    ''' <summary>
    ''' Wählt je nach verfügbarer Breite (und damit auch je nach Bildschirmauflösung)
    ''' eine Anordnung: nebeneinander, wenn alle Beschriftungen voll sichtbar bleiben,
    ''' ansonsten untereinander (Beschriftung über dem Feld).
    ''' </summary>
    Private Sub AnordnungAnpassen()
        ' Guards against running before Feldzeile has added rows or before the control has been
        ' given a size.
        If _Zeilen.Count = 0 OrElse _Layout.Width <= 0 Then Exit Sub

        ' Scale relative to 96 DPI, for example 1.5 at 144 DPI.
        Dim DPI_Skalierung As Double = Me.DeviceDpi / 96

        Dim breiteMaxBeschriftung As Integer = 0
        Dim Beschriftungsschrift = _Layout.Root.AppearanceItemCaption.GetFont
        For Each Zeile In _Zeilen
            ' The ampersand only marks the keyboard mnemonic, so "Schriftar&t" is measured as
            ' "Schriftart".
            Dim breite As Integer = TextRenderer.MeasureText(Zeile.Text.Replace("&", ""), Beschriftungsschrift).Width
            If breite > breiteMaxBeschriftung Then breiteMaxBeschriftung = breite
        Next

        ' Mindestbreite für die Anordnung nebeneinander: breiteste Beschriftung + Abstände, Feldbreite und Ränder (DPI-skaliert)
        Dim breiteZuordnungNeben As Integer = breiteMaxBeschriftung + CInt(139 * DPI_Skalierung)

        ' Example at 144 DPI with a widest caption of 120 px: 120 + CInt(208.5) = 328 (CInt rounds
        ' half to even). A client width of 330 gives Left, while 300 gives Top.
        Dim Breitentyp As Locations = If(_Layout.ClientSize.Width >= breiteZuordnungNeben, Locations.Left, Locations.Top)

        ' All rows always share one arrangement, so the first row tells whether anything has to
        ' change; this avoids re-laying out on every SizeChanged.
        If _Zeilen(0).TextLocation = Breitentyp Then Exit Sub

        _Layout.BeginUpdate()
        Try
            For Each Zeile In _Zeilen
                Zeile.TextLocation = Breitentyp
                ' The caption-above distance is the default DevExpress value saved from the first
                ' row, not a fixed constant.
                Zeile.TextToControlDistance = If(Breitentyp = Locations.Left, cTextAbstandLinks, _TextAbstandOben)
            Next
        Finally
            _Layout.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Shared because it only configures a new Eingabe. The caption and tooltip-like description go
    ''' into the accessibility properties, and the field's own button is hidden.
    ''' </summary>
    Private Shared Function NeuesFeld(Name As String, Bezeichnung As String,
                                      Beschreibung As String, Art As Eingabe.eType) As Eingabe
        Dim NeueEingabe As New Eingabe
        With NeueEingabe
            .Name = Name
            .AccessibleName = Bezeichnung
            .AccessibleDescription = Beschreibung
            .Type = Art
            .IsButtonVisible = False
            .IsSorted = False
            .Margin = New Padding(0)
        End With
        Return NeueEingabe
    End Function

    ''' <summary>
    ''' Appends a layout row captioned with Text, starts it in the above-field arrangement, and ties
    ''' the row height to the field height through Feld_SizeChanged.
    ''' </summary>
    Private Sub Feldzeile(Name As String, Text As String, Feld As Control)
        Dim neueZeile = _Layout.Root.AddItem(Text, Feld)
        neueZeile.Name = Name
        neueZeile.TextLocation = Locations.Top   ' Standardanordnung ist untereinander
        ' Only the first row sets the value, since all rows start with the same default distance.
        If _TextAbstandOben < 0 Then _TextAbstandOben = neueZeile.TextToControlDistance
        _Zeilen.Add(neueZeile)

        ' Die Höhe der Zeile folgt der Höhe des Eingabefelds.
        AddHandler Feld.SizeChanged, AddressOf Feld_SizeChanged
    End Sub

    Private Sub Feld_SizeChanged(sender As Object, e As EventArgs)
        Dim Feld As Control = CType(sender, Control)
        Dim Zeile = _Layout.GetItemByControl(Feld)
        ' Skips rows unknown to the layout, zero heights and unchanged heights; the last check
        ' stops the size assignments below from repeating when the field fires again.
        If Zeile Is Nothing OrElse Feld.Height <= 0 OrElse Zeile.ControlMaxSize.Height = Feld.Height Then
            Exit Sub
        End If
        ' Setting equal minimum and maximum heights pins the row to the field height; a maximum
        ' width of 0 leaves the width unconstrained.
        Zeile.ControlMinSize = New Size(10, Feld.Height)
        Zeile.ControlMaxSize = New Size(0, Feld.Height)
    End Sub

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(Wert As clsApplication)
            ' A Nothing assignment is ignored and keeps any earlier application object.
            If Wert Is Nothing Then Exit Property
            _App = Wert
            Initialisieren()
        End Set
    End Property


    ' Ausgewählte Werte
    Public ReadOnly Property Breite As Integer
        Get
            Dim Wert As Integer = 0
            ' If TryParse fails, Wert stays 0, so non-numeric or empty text yields width 0.
            Integer.TryParse(CStr(NZ(_txtBreite.Value, "")).Trim, Wert)
            Return Wert
        End Get
    End Property

    Public ReadOnly Property Schriftart As clsEtiketten.eSchriftart
        Get
            Return CType(Auswahl(_cboSchriftart, GetType(clsEtiketten.eSchriftart), CInt(clsEtiketten.eSchriftart.Helvetica)), clsEtiketten.eSchriftart)
        End Get
    End Property

    Public ReadOnly Property Schriftbreite As Integer
        Get
            Dim Wert As Integer = 0
            ' Accepts 50 to 150 even though the list offers only 70 to 120; a stored 200 or
            ' unparsable text becomes 100.
            If Integer.TryParse(CStr(NZ(_cboSchriftbreite.Value, "")).Trim, Wert) AndAlso Wert >= 50 AndAlso Wert <= 150 Then
                Return Wert
            Else
                Return 100
            End If
        End Get
    End Property

    Private ReadOnly Property SizeMode As clsEtiketten.eSizeMode
        Get
            Return CType(Auswahl(_cboSizeMode, GetType(clsEtiketten.eSizeMode), CInt(clsEtiketten.eSizeMode.Medium)), clsEtiketten.eSizeMode)
        End Get
    End Property

    Private ReadOnly Property RowMode As clsEtiketten.eRowsMode
        Get
            Return CType(Auswahl(_cboRowMode, GetType(clsEtiketten.eRowsMode), CInt(clsEtiketten.eRowsMode.Rows5)), clsEtiketten.eRowsMode)
        End Get
    End Property

    Private ReadOnly Property Ausrichtung As clsEtiketten.eAusrichtung
        Get
            Return CType(Auswahl(_cboAusrichtung, GetType(clsEtiketten.eAusrichtung), CInt(clsEtiketten.eAusrichtung.Portrait)), clsEtiketten.eAusrichtung)
        End Get
    End Property

    ''' <summary>
    ''' Returns the parsed value only if it is a defined member of Aufzaehlung. For example, a
    ''' stored number that is not in the enum, or empty text, gives Vorgabe.
    ''' </summary>
    Private Shared Function Auswahl(Feld As Eingabe, Aufzaehlung As System.Type, Vorgabe As Integer) As Integer
        Dim Wert As Integer = 0
        If Integer.TryParse(CStr(NZ(Feld.Value, "")).Trim, Wert) AndAlso System.Enum.IsDefined(Aufzaehlung, Wert) Then
            Return Wert
        Else
            Return Vorgabe
        End If
    End Function

    Private Sub Initialisieren()
        ' Requires _App because Lies reads through the application's registry object.
        If _Initialisiert OrElse _App Is Nothing Then Exit Sub
        _Initialisiert = True

        ' Auswahlmöglichkeiten
        With _cboSchriftart
            .Clear()
            .AddItem(CInt(clsEtiketten.eSchriftart.Helvetica), "Helvetica (Arial)", "", Nothing)
            .AddItem(CInt(clsEtiketten.eSchriftart.Times), "Times", "", Nothing)
            .AddItem(CInt(clsEtiketten.eSchriftart.Courier), "Courier", "", Nothing)
        End With

        With _cboSizeMode
            .Clear()
            .AddItem(CInt(clsEtiketten.eSizeMode.Small), "Klein", "", Nothing)
            .AddItem(CInt(clsEtiketten.eSizeMode.Medium), "Mittel", "", Nothing)
            .AddItem(CInt(clsEtiketten.eSizeMode.Large), "Groß", "", Nothing)
            .AddItem(CInt(clsEtiketten.eSizeMode.XLarge), "Sehr groß", "", Nothing)
        End With

        With _cboSchriftbreite
            .Clear()
            ' Values are plain percentages, so the stored Schriftbreite number is also the item
            ' key.
            For Each Breitenstufe As Integer In New Integer() {70, 80, 90, 100, 110, 120}
                .AddItem(Breitenstufe, If(Breitenstufe = 100, "100 % (normal)", CStr(Breitenstufe) & " %"), "", Nothing)
            Next
        End With

        With _cboRowMode
            .Clear()
            .AddItem(CInt(clsEtiketten.eRowsMode.Rows3), "3 Zeilen", "", Nothing)
            .AddItem(CInt(clsEtiketten.eRowsMode.Rows4), "4 Zeilen", "", Nothing)
            .AddItem(CInt(clsEtiketten.eRowsMode.Rows5), "5 Zeilen", "", Nothing)
        End With

        With _cboAusrichtung
            .Clear()
            .AddItem(CInt(clsEtiketten.eAusrichtung.Landscape), "Querformat", "", Nothing)
            .AddItem(CInt(clsEtiketten.eAusrichtung.Portrait), "Hochformat", "", Nothing)
        End With

        ' Anzeigewerte aus letzter Sitzung
        _txtBreite.Value = Lies("Breite", CStr(20))
        ' The defaults passed here match the fallbacks in the property getters, so a first run and
        ' an unreadable stored value end up on the same selection.
        _cboSchriftart.Value = Lies("Schriftart", CStr(CInt(clsEtiketten.eSchriftart.Helvetica)))
        _cboSizeMode.Value = Lies("SizeMode", CStr(CInt(clsEtiketten.eSizeMode.Medium)))
        _cboSchriftbreite.Value = Lies("Schriftbreite", CStr(100))
        _cboRowMode.Value = Lies("RowMode", CStr(CInt(clsEtiketten.eRowsMode.Rows5)))
        _cboAusrichtung.Value = Lies("Ausrichtung", CStr(CInt(clsEtiketten.eAusrichtung.Portrait)))
    End Sub

    Public Function Pruefen() As Boolean
        ' Portrait allows 10 to 180 mm and landscape 10 to 267 mm, for example 200 mm passes only
        ' in landscape.
        Dim BreiteMaxAktuell As Integer = cBreiteMaxHochformat
        If Ausrichtung = clsEtiketten.eAusrichtung.Landscape Then BreiteMaxAktuell = cBreiteMaxQuerformat

        If (Breite >= cBreiteMin) AndAlso (Breite <= BreiteMaxAktuell) Then Return True

        ' The message title comes from _App, so Application must have been set before an invalid
        ' width reaches this point.
        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Etikettenbreite",
                                   "Die Etikettenbreite muss zwischen " & cBreiteMin & " und " &
                                   BreiteMaxAktuell & " mm liegen.", _App.Version.AppTitle,
                                   MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ' Moves the user to the width field so it can be corrected before the caller continues.
        _txtBreite.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Merkt sich die aktuellen Einstellungen für die nächste Sitzung.
    ''' </summary>
    Public Sub Speichern()
        ' Without an application object there is no registry access, so nothing is saved.
        If _App Is Nothing Then Exit Sub
        ' Writes the parsed, defaulted values, so an out-of-range font width or an unknown
        ' selection is stored as its default rather than as typed.
        Schreibe("Breite", CStr(Breite))
        Schreibe("Schriftart", CStr(CInt(Schriftart)))
        Schreibe("SizeMode", CStr(CInt(SizeMode)))
        Schreibe("Schriftbreite", CStr(Schriftbreite))
        Schreibe("RowMode", CStr(CInt(RowMode)))
        Schreibe("Ausrichtung", CStr(CInt(Ausrichtung)))
    End Sub

    ''' <summary>
    ''' Überträgt die eingestellten Druckoptionen in ein Etiketten-Objekt.
    ''' </summary>
    Public Sub Uebertragen(Ziel As clsEtiketten)
        ' Nothing is tolerated and leaves the call without effect. Validation is not repeated
        ' here, so callers run Pruefen first.
        If Ziel Is Nothing Then Exit Sub
        With Ziel
            .Etikett_Width = Breite
            .Etikett_Schriftart = Schriftart
            .Etikett_SizeMode = SizeMode
            .Etikett_Schriftbreite = Schriftbreite
            .Etikett_RowsMode = RowMode
            .Etikett_Ausrichtung = Ausrichtung
        End With
    End Sub

    Private Function Lies(Schluessel As String, Vorgabe As String) As String
        ' Settings are keyed by application title, the cRegistryName section and the setting name,
        ' with Vorgabe returned when no value is stored.
        Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, Schluessel, Vorgabe)
    End Function

    Private Sub Schreibe(Schluessel As String, Wert As String)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, Schluessel, Wert)
    End Sub

End Class
