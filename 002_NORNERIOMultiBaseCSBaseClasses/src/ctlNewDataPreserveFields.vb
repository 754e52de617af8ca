' Lets the user choose which fields are kept when new data is entered, with one checkbox per
' field, backed by a clsNewDataPreserveFields options object. The constructor assigns Application,
' which builds that object, so LoadData can copy its flags into the checkboxes once. After that,
' every checkbox change writes all checkbox states back into the options object and marks the
' control as changed. Store persists the options only when such a change happened.
Option Explicit On
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.Extension

Public Class ctlNewDataPreserveFields
    ''' <summary>
    ''' Created on the first Application assignment; later assignments only swap its Application, so
    ''' flags already held in the object are kept.
    ''' </summary>
    Private _Options As clsNewDataPreserveFields = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set only by a user-driven checkbox change and never reset here, so once true every later
    ''' Store call persists again.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Suppresses ControlChanged while LoadData assigns checkbox values, so loading does not count
    ''' as a user change.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Makes LoadData a one-time read: later calls return at once and leave the user's current
    ''' checkbox states untouched.
    ''' </summary>
    Private _ReadSettings As Boolean = False

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            If _Options Is Nothing Then
                _Options = New clsNewDataPreserveFields(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Application = Application
    End Sub

    Public Sub LoadData()
        ' Guarded so that repeated calls, for example on each display, cannot overwrite unsaved
        ' edits with the stored values.
        If _ReadSettings Then Exit Sub
        _NoToDo = True ' set temporern Schiefer um bei der Zuweisung der Werte kein Event auszulösen
        chkBeobachter.Checked = _Options.IsPreserveBeobachter
        chkBestimmer.Checked = _Options.IsPreserveBestimmer
        chkDatum.Checked = _Options.IsPreserveDatum
        chkOrtsinformationen.Checked = _Options.IsPreserveOrtsdaten
        chkOrtsbezeichnung.Checked = _Options.IsPreserveOrtsbezeichnung
        chkRegion.Checked = _Options.IsPreserveRegion
        chkBiotop.Checked = _Options.IsPreserveBiotop
        chkQuelle.Checked = _Options.IsPreserveQuelle
        chkSammlung.Checked = _Options.IsPreserveSammlung
        chkHerkunft.Checked = _Options.IsPreserveHerkunft
        chkWeitereBeobachter.Checked = _Options.IsPreserveWeitereBeobachter
        chkAnzahl.Checked = _Options.IsPreserveAnzahl
        chkArt.Checked = _Options.IsPreserveArt
        chkNachweistyp.Checked = _Options.IsPreserveNachweistyp
        chkVerhalten.Checked = _Options.IsPreserveVerhalten
        chkReproduktion.Checked = _Options.IsPreserveReproduktion
        chkQuartiertyp.Checked = _Options.IsPreserveQuartiertyp
        chkEinheit.Checked = _Options.IsPreserveEinheit
        chkBemerkung.Checked = _Options.IsPreserveBemerkung
        chkSubstrat.Checked = _Options.IsPreserveSubstrat
        chkSubstratzustand.Checked = _Options.IsPreserveSubstratzustand
        chkDeckungsgrad.Checked = _Options.IsPreserveDeckungsgrad
        chkTraegerbaum.Checked = _Options.IsPreserveTraegerbaum
        chkBemerkung.Checked = _Options.IsPreserveBemerkung

        _NoToDo = False ' set temporern Schiefer um wider Events auszulösen
        _ReadSettings = True
    End Sub

    Public Sub Store()
        If _HasChanged Then
            _Options.Store()
        End If
    End Sub

    ''' <summary>
    ''' Copies every checkbox state back, not just the sender's, so after any change the options
    ''' object mirrors the whole panel.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkBeobachter.CheckedChanged, chkOrtsinformationen.CheckedChanged, chkBestimmer.CheckedChanged, chkDatum.CheckedChanged, chkOrtsinformationen.CheckedChanged, chkHerkunft.CheckedChanged, chkQuelle.CheckedChanged, chkSammlung.CheckedChanged, chkWeitereBeobachter.CheckedChanged, chkArt.CheckedChanged, chkNachweistyp.CheckedChanged, chkBemerkung.CheckedChanged, chkEinheit.CheckedChanged, chkAnzahl.CheckedChanged, chkReproduktion.CheckedChanged, chkVerhalten.CheckedChanged, chkQuartiertyp.CheckedChanged, chkDeckungsgrad.CheckedChanged, chkTraegerbaum.CheckedChanged, chkSubstratzustand.CheckedChanged, chkSubstrat.CheckedChanged, chkBiotop.CheckedChanged, chkRegion.CheckedChanged, chkOrtsbezeichnung.CheckedChanged
        ' Also stops the write-back while LoadData is running, so the options are never
        ' overwritten with partly loaded checkbox states.
        If _NoToDo Then Exit Sub ' ist das Flag gesetzt dann mache nichts, da es bedeutet, dass wir gerade daten einladen und keine Veränderungen stattgefunden haben
        _HasChanged = True
        _Options.IsPreserveOrtsdaten = chkOrtsinformationen.Checked
        _Options.IsPreserveOrtsbezeichnung = chkOrtsbezeichnung.Checked
        _Options.IsPreserveBiotop = chkBiotop.Checked
        _Options.IsPreserveRegion = chkRegion.Checked
        _Options.IsPreserveDatum = chkDatum.Checked
        _Options.IsPreserveBestimmer = chkBestimmer.Checked
        _Options.IsPreserveBeobachter = chkBeobachter.Checked
        _Options.IsPreserveWeitereBeobachter = chkWeitereBeobachter.Checked
        _Options.IsPreserveSammlung = chkSammlung.Checked
        _Options.IsPreserveQuelle = chkQuelle.Checked
        _Options.IsPreserveHerkunft = chkHerkunft.Checked
        _Options.IsPreserveArt = chkArt.Checked
        _Options.IsPreserveNachweistyp = chkNachweistyp.Checked
        _Options.IsPreserveVerhalten = chkVerhalten.Checked
        _Options.IsPreserveReproduktion = chkReproduktion.Checked
        _Options.IsPreserveQuartiertyp = chkQuartiertyp.Checked
        _Options.IsPreserveAnzahl = chkAnzahl.Checked
        _Options.IsPreserveEinheit = chkEinheit.Checked
        _Options.IsPreserveBemerkung = chkBemerkung.Checked
        _Options.IsPreserveSubstrat = chkSubstrat.Checked
        _Options.IsPreserveSubstratzustand = chkSubstratzustand.Checked
        _Options.IsPreserveTraegerbaum = chkTraegerbaum.Checked
        _Options.IsPreserveDeckungsgrad = chkDeckungsgrad.Checked
    End Sub

    ''' <summary>
    ''' Scrolls by a fixed 50 pixels per wheel event, whatever the size of Delta.
    ''' </summary>
    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        Dim p As Point = GroupPanel.AutoScrollPosition
        ' AutoScrollPosition reads back negative offsets but is set with positive ones. For
        ' example, scrolled 200 down it reads Y = -200; a wheel-up (Delta 120) gives 200 - 50 =
        ' 150, and a wheel-down gives 250.
        p.X = -p.X
        p.Y = -p.Y - Math.Sign(e.Delta) * 50
        GroupPanel.AutoScrollPosition = p
    End Sub

    ''' <summary>
    ''' Selecting the panel when the control becomes visible gives it the focus, since WinForms
    ''' sends mouse wheel events to the focused control; without it the handler above would not
    ''' fire.
    ''' </summary>
    Private Sub SelectPanelForScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then
            GroupPanel.Select()
        End If
    End Sub
End Class
