''' <summary>
''' A user control whose check boxes mirror two visibility-settings objects, one for the main fields
''' and one for additional fields. Assigning Application creates or rebinds both settings objects.
''' LoadData then copies their flags into the boxes once, and each later box change copies all boxes
''' back into the objects and marks the control as changed. Store writes both objects only when such
''' a change happened. The wheel and visibility handlers let the mouse wheel scroll the group panel,
''' which is selected whenever the control becomes visible.
''' </summary>
Public Class ctlSichtbarkeit
    Private _OptionsAdditionalFields As clsViewControlSettingsAdditionalFields = Nothing
    Private _Options As clsViewControlSettings = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set by ControlChanged and not cleared anywhere in this class, so once a box has changed,
    ''' every later Store call writes both settings objects.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True only while LoadData fills the boxes, so that ControlChanged ignores the CheckedChanged
    ''' events this raises.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Once True, LoadData returns at once, so the boxes are filled from the settings only on its
    ''' first call.
    ''' </summary>
    Private _ReadSettings As Boolean = False


    ''' <summary>
    ''' The first assignment creates both settings objects; later ones only hand the new application
    ''' to the existing objects. After construction, LoadData, Store and ControlChanged can
    ''' therefore rely on both objects being present.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            If _Options Is Nothing Then
                _Options = New clsViewControlSettings(_App)
            Else
                _Options.Application = _App
            End If

            If _OptionsAdditionalFields Is Nothing Then
                _OptionsAdditionalFields = New clsViewControlSettingsAdditionalFields(_App)
            Else
                _OptionsAdditionalFields.Application = _App
            End If
        End Set
    End Property

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    ''' <summary>
    ''' The application goes through the Application property rather than the field, so the settings
    ''' objects are built here as well.
    ''' </summary>
    Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

    ''' <summary>
    ''' Copies each settings flag into its matching box, and does nothing on any call after the
    ''' first.
    ''' </summary>
    Public Sub LoadData()
        If _ReadSettings Then
            Exit Sub
        End If

        ' Each Checked assignment that changes a box raises CheckedChanged. Without this guard,
        ' the handler would copy all boxes, most not yet filled, back into the settings. That
        ' would overwrite the values still to be read below and mark the control as changed.
        _NoToDo = True

        chkAllochthonie.Checked = _Options.IsAllochthonie
        chkBluehend.Checked = _Options.IsAnzahlBluehend
        chkDetails.Checked = _Options.IsAnzahlDetails
        chkAnzahl_maennlich.Checked = _Options.IsAnzahlMaennlichWeiblich
        chkBestimmer.Checked = _Options.IsBestimmer
        chkBiotop.Checked = _Options.IsBiotop
        chkEinheit.Checked = _Options.IsEinheit
        chkNachweissicherheit.Checked = _Options.IsNachweissicherheit
        chkHerkunft.Checked = _Options.IsHerkunft
        chkHoehe.Checked = _Options.IsHoehe
        chkQualitaet.Checked = _Options.IsQualitaet
        chkQuelle.Checked = _Options.IsQuelle
        chkRegion.Checked = _Options.IsRegion
        chkSynonymeNummer.Checked = _Options.IsSynonymeNummer
        chkSammlung.Checked = _Options.IsSammlung
        chkSynchronisation.Checked = _Options.IsSynchronisation
        chkHerausgabe.Checked = _Options.IsHerausgabe
        chkVerwendung.Checked = _Options.IsVerwendung
        chkWeitereBeobachter.Checked = _Options.IsWeitereBeobachter
        chkDatumsgenauigkeit.Checked = _Options.IsDatumsgenauigkeit
        chkShapeInfo.Checked = _Options.IsShapeInformationen
        chkLiteratur.Checked = _Options.IsLiteratur
        chkAlter.Checked = _Options.IsAlter
        chkSubstrat.Checked = _Options.IsSubstrat
        chkSubstratzustand.Checked = _Options.IsSubstratzustand
        chkTraegerbaum.Checked = _Options.IsTraegerbaum
        chkDeckungsgrad.Checked = _Options.IsDeckungsgrad

        ' The remaining boxes take their state from the second settings object, which Store also
        ' writes.
        chkGeprueftAm.Checked = _OptionsAdditionalFields.IsGeprueftAm
        chkGeprueftVon.Checked = _OptionsAdditionalFields.IsGeprueftVon
        chkGeprueftInfo.Checked = _OptionsAdditionalFields.IsGeprueftInfo
        chkMasse.Checked = _OptionsAdditionalFields.IsMasse
        chkLen5Finger.Checked = _OptionsAdditionalFields.IsLen5Finger
        chkLenDaumen.Checked = _OptionsAdditionalFields.IsLenDaumen
        chkLenUnterarm.Checked = _OptionsAdditionalFields.IsLenUnterarm
        chkMerkmal.Checked = _OptionsAdditionalFields.IsMerkmal
        chkDurchgang.Checked = _OptionsAdditionalFields.IsDurchgang

        _NoToDo = False
        _ReadSettings = True

    End Sub

    ''' <summary>
    ''' Writes nothing unless a box changed outside LoadData, so merely showing and loading the
    ''' control persists nothing.
    ''' </summary>
    Public Sub Store()
        If _HasChanged Then
            _Options.Store()
            _OptionsAdditionalFields.Store()
        End If
    End Sub
    ''' <summary>
    ''' Whichever box raised the event, every box is copied into both settings objects. After each
    ''' change, the objects therefore hold the control's full state, whatever the order of the
    ''' edits.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkAllochthonie.CheckedChanged, chkBluehend.CheckedChanged, chkDetails.CheckedChanged, chkAnzahl_maennlich.CheckedChanged, chkBestimmer.CheckedChanged, chkBiotop.CheckedChanged, chkEinheit.CheckedChanged, chkNachweissicherheit.CheckedChanged, chkHerkunft.CheckedChanged, chkHoehe.CheckedChanged, chkQualitaet.CheckedChanged, chkQuelle.CheckedChanged, chkRegion.CheckedChanged, chkSammlung.CheckedChanged, chkSynchronisation.CheckedChanged, chkHerausgabe.CheckedChanged, chkVerwendung.CheckedChanged, chkWeitereBeobachter.CheckedChanged, chkDatumsgenauigkeit.CheckedChanged, chkShapeInfo.CheckedChanged, chkLiteratur.CheckedChanged, chkAlter.CheckedChanged, chkSubstrat.CheckedChanged, chkSubstratzustand.CheckedChanged, chkTraegerbaum.CheckedChanged, chkDeckungsgrad.CheckedChanged,
        chkGeprueftVon.CheckedChanged, chkGeprueftAm.CheckedChanged, chkGeprueftInfo.CheckedChanged, chkMasse.CheckedChanged, chkLenUnterarm.CheckedChanged, chkLenDaumen.CheckedChanged, chkLen5Finger.CheckedChanged,
        chkMerkmal.CheckedChanged, chkSynonymeNummer.CheckedChanged, chkDurchgang.CheckedChanged
        If _NoToDo = False Then
            _HasChanged = True

            _Options.IsAllochthonie = chkAllochthonie.Checked
            _Options.IsAnzahlBluehend = chkBluehend.Checked
            _Options.IsAnzahlDetails = chkDetails.Checked
            _Options.IsAnzahlMaennlichWeiblich = chkAnzahl_maennlich.Checked
            _Options.IsBestimmer = chkBestimmer.Checked
            _Options.IsBiotop = chkBiotop.Checked
            _Options.IsEinheit = chkEinheit.Checked
            _Options.IsNachweissicherheit = chkNachweissicherheit.Checked
            _Options.IsHerkunft = chkHerkunft.Checked
            _Options.IsHoehe = chkHoehe.Checked
            _Options.IsQualitaet = chkQualitaet.Checked
            _Options.IsQuelle = chkQuelle.Checked
            _Options.IsRegion = chkRegion.Checked
            _Options.IsSynonymeNummer = chkSynonymeNummer.Checked
            _Options.IsSammlung = chkSammlung.Checked
            _Options.IsSynchronisation = chkSynchronisation.Checked
            _Options.IsHerausgabe = chkHerausgabe.Checked
            _Options.IsVerwendung = chkVerwendung.Checked
            _Options.IsWeitereBeobachter = chkWeitereBeobachter.Checked
            _Options.IsDatumsgenauigkeit = chkDatumsgenauigkeit.Checked
            _Options.IsShapeInformationen = chkShapeInfo.Checked
            _Options.IsLiteratur = chkLiteratur.Checked
            _Options.IsAlter = chkAlter.Checked
            _Options.IsSubstrat = chkSubstrat.Checked
            _Options.IsSubstratzustand = chkSubstratzustand.Checked
            _Options.IsTraegerbaum = chkTraegerbaum.Checked
            _Options.IsDeckungsgrad = chkDeckungsgrad.Checked

            _OptionsAdditionalFields.IsGeprueftVon = chkGeprueftVon.Checked
            _OptionsAdditionalFields.IsGeprueftAm = chkGeprueftAm.Checked
            _OptionsAdditionalFields.IsGeprueftInfo = chkGeprueftInfo.Checked
            _OptionsAdditionalFields.IsMasse = chkMasse.Checked
            _OptionsAdditionalFields.IsLenUnterarm = chkLenUnterarm.Checked
            _OptionsAdditionalFields.IsLenDaumen = chkLenDaumen.Checked
            _OptionsAdditionalFields.IsLen5Finger = chkLen5Finger.Checked
            _OptionsAdditionalFields.IsMerkmal = chkMerkmal.Checked
            _OptionsAdditionalFields.IsDurchgang = chkDurchgang.Checked
        End If
    End Sub

    Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
        ' Get current autoscroll position (read back negative), then move by 50 in the wheel direction and re-set it
        Dim current As Point = GroupPanel.AutoScrollPosition
        ' Example: when the panel is scrolled 120 pixels down, the getter returns Y = -120. A
        ' wheel turn up has a positive Delta, so the new Y is 120 - 50 = 70 and the view moves up,
        ' while a turn down gives 170. Sign keeps each step at 50 whatever the size of Delta.
        Dim newLocation As New Point(-current.X, -current.Y - Math.Sign(e.Delta) * 50)

        GroupPanel.AutoScrollPosition = newLocation
    End Sub

    ''' <summary>
    ''' Selecting the panel gives it the focus, so wheel input reaches GroupPanel.MouseWheel instead
    ''' of another control.
    ''' </summary>
    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            GroupPanel.Select()
        End If
    End Sub
End Class
