' A settings page with fifteen checkboxes, each mirroring one boolean flag of a
' clsViewControlSettingsOrte object built from App. LoadData creates that object or reattaches it
' to App, and fills the checkboxes once. While it fills them, Laedt makes the change handler
' ignore the events. Afterwards, any checkbox change copies all states back into the object and
' marks the page changed. Store persists only when such a mark exists, then clears it.
Namespace DevEx
Public Class ctlSichtbarkeitOrte
    Inherits ctlOptionsseite
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Sichtbarkeit bei Ortsbearbeitung"
        End Get
    End Property
    Public Overrides ReadOnly Property Symbol As Standard.RessourcenFiles.eIcons32
        Get
            Return Standard.RessourcenFiles.eIcons32.eModule_EdX
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until LoadData runs with App set; Store and ControlChanged do nothing until
    ''' then.
    ''' </summary>
    Private _Options As clsViewControlSettingsOrte = Nothing
    ''' <summary>
    ''' Set after the first complete load, so later LoadData calls keep unsaved checkbox states
    ''' instead of reloading them.
    ''' </summary>
    Private _Gelesen As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Application = Application

    End Sub

    Public Overrides Sub LoadData()
        ' Returns before anything is read, so _Gelesen stays False when App is Nothing and a later
        ' call can still load.
        If _Gelesen Then Return
        If App Is Nothing Then Return
        If _Options Is Nothing Then
            _Options = New clsViewControlSettingsOrte(App)
        Else
            _Options.Application = App
        End If

        ' Without this flag, each assignment below would fire ControlChanged, mark the page
        ' changed and write half-loaded states back.
        Laedt = True
        chkBetreuer.Checked = _Options.IsBetreuer
        chkBiberrevierdetail.Checked = _Options.IsBiberrevierdetail
        chkEigentuemer.Checked = _Options.IsEigentuemer
        chkEinzugsgebiet.Checked = _Options.IsEinzugsgebiet
        chkGewaesser.Checked = _Options.IsGewaesser
        chkGewaessertyp.Checked = _Options.IsGewaessertyp
        chkGueltigkeit.Checked = _Options.IsGueltigkeit
        chkKastennummer.Checked = _Options.IsKastennummer
        chkKastentyp.Checked = _Options.IsKastentyp
        chkLandschaftstyp.Checked = _Options.IsLandschaftstyp
        chkNaturraum.Checked = _Options.IsNaturraum
        chkOrtsstatus.Checked = _Options.IsOrtsstatus
        chkPaechter.Checked = _Options.IsPaechter
        chkSyncronisation.Checked = _Options.IsSynchronisation
        chkSchutzwuerdigkeit.Checked = _Options.IsSchutzwuerdigkeit
        Laedt = False
        _Gelesen = True
    End Sub
    Public Overrides Sub Store()
        ' HasChanged is only raised through MerkeAenderung in ControlChanged, so an untouched page
        ' never writes its settings.
        If _Options Is Nothing Then Return
        If Not HasChanged Then Return
        _Options.Store()
        ' Clearing the mark makes a second Store without new edits return early.
        VergissAenderung()
    End Sub

    Protected Overrides Function Synonyme() As Generic.Dictionary(Of String, String)
        ' Dictionary.Add throws an ArgumentException if the base dictionary already holds one of
        ' these control names.
        Dim _SynonymDict As Generic.Dictionary(Of String, String) = MyBase.Synonyme()
        ' The key is the control name and the value holds space-separated extra search words for
        ' it.
        _SynonymDict.Add(NameOf(chkKastennummer), "Nistkasten Fledermauskasten Vogelkasten Nummer")
        _SynonymDict.Add(NameOf(chkKastentyp), "Nistkasten Fledermauskasten Vogelkasten Bauart")
        _SynonymDict.Add(NameOf(chkBiberrevierdetail), "Biber Castor fiber Revier")
        _SynonymDict.Add(NameOf(chkSyncronisation), "Cloud Abgleich Mobile Meldeportal")
        _SynonymDict.Add(NameOf(chkGewaessertyp), "Fließgewässer Stillgewässer Bach Fluß See")
        Return _SynonymDict
    End Function

    ''' <summary>
    ''' Every checkbox is copied, not only the sender, so the settings object always matches the
    ''' whole page.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkBetreuer.CheckedChanged, chkBiberrevierdetail.CheckedChanged, chkEigentuemer.CheckedChanged, chkEinzugsgebiet.CheckedChanged, chkGewaesser.CheckedChanged, chkGewaessertyp.CheckedChanged, chkGueltigkeit.CheckedChanged, chkKastennummer.CheckedChanged, chkKastentyp.CheckedChanged, chkLandschaftstyp.CheckedChanged, chkNaturraum.CheckedChanged, chkOrtsstatus.CheckedChanged, chkPaechter.CheckedChanged, chkSchutzwuerdigkeit.CheckedChanged, chkSyncronisation.CheckedChanged
        If Laedt Then Return
        If _Options Is Nothing Then Return
        MerkeAenderung()
        _Options.IsBetreuer = chkBetreuer.Checked
        _Options.IsBiberrevierdetail = chkBiberrevierdetail.Checked
        _Options.IsEigentuemer = chkEigentuemer.Checked
        _Options.IsEinzugsgebiet = chkEinzugsgebiet.Checked
        _Options.IsGewaesser = chkGewaesser.Checked
        _Options.IsGewaessertyp = chkGewaessertyp.Checked
        _Options.IsGueltigkeit = chkGueltigkeit.Checked
        _Options.IsKastennummer = chkKastennummer.Checked
        _Options.IsKastentyp = chkKastentyp.Checked
        _Options.IsLandschaftstyp = chkLandschaftstyp.Checked
        _Options.IsNaturraum = chkNaturraum.Checked
        _Options.IsOrtsstatus = chkOrtsstatus.Checked
        _Options.IsPaechter = chkPaechter.Checked
        _Options.IsSynchronisation = chkSyncronisation.Checked
        _Options.IsSchutzwuerdigkeit = chkSchutzwuerdigkeit.Checked

    End Sub

End Class
End Namespace
