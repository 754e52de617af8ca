' Shows a group of checkboxes for the boolean visibility flags of a clsViewControlSettingsGroup
' settings object. LoadData fills the checkboxes from the settings once, while a suppression flag
' keeps the shared CheckedChanged handler from writing back. After that, any user toggle copies
' every checkbox back into the settings and marks the control as changed. Store then saves only
' when something changed. The constructor sets Application, which creates the settings object that
' LoadData, ControlChanged and Store all use.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class ctlSichtbarkeitGroup

#Region "Interface"

    ''' <summary>
    ''' Settings object holding the visibility flags. It is created by the first Application
    ''' assignment and reused by later ones.
    ''' </summary>
    Private _Options As clsViewControlSettingsGroup

    Private _App As ClsApplication
    ''' <summary>
    ''' The first assignment builds the settings object for the given application. Later assignments
    ''' only pass the new application on to the existing object.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            If (_Options Is Nothing) Then
                _Options = New clsViewControlSettingsGroup(_App)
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

#End Region

#Region "Implementation"

    ''' <summary>
    ''' Application must be assigned before reading _App.System, because the setter is what fills
    ''' _App.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        InitializeComponent()

        Me.Application = Application

        KryptonManager = _App.System.KryptonManager

    End Sub


#End Region

#Region "Private"

    ''' <summary>
    ''' Set by the first user toggle and never reset here, so Store keeps saving after that.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True while LoadData sets the checkboxes, so the CheckedChanged events this raises do not
    ''' count as user edits.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Becomes True after one successful load, so later calls keep any unsaved checkbox state
    ''' instead of reloading it.
    ''' </summary>
    Private _ReadSettings As Boolean = False

    ''' <summary>
    ''' Returns True without doing anything once loaded. On an exception it returns False, and
    ''' _NoToDo may stay True, which would make ControlChanged ignore all later toggles.
    ''' </summary>
    Public Function LoadData() As Boolean

        Try
            If _ReadSettings Then
                Return True
            End If

            _NoToDo = True


            Me.chkAllochthonie.Checked = _Options.IsAllochthonie
            Me.chkBluehend.Checked = _Options.IsAnzahlBluehend
            Me.chkDetails.Checked = _Options.IsAnzahlDetails
            Me.chkAnzahl_maennlich.Checked = _Options.IsAnzahlMaennlichWeiblich
            Me.chkBestimmer.Checked = _Options.IsBestimmer
            Me.chkNachweistyp.Checked = _Options.IsNachweistyp
            Me.chkEinheit.Checked = _Options.IsEinheit
            Me.chkVerhalten.Checked = _Options.IsVerhalten
            Me.chkReproduktion.Checked = _Options.IsReproduktion
            Me.chkQualitaet.Checked = _Options.IsQualitaet
            Me.chkAnzahl.Checked = _Options.IsAnzahl
            Me.chkWeitereBeobachter.Checked = _Options.IsWeitereBeobachter
            Me.chkHerausgabe.Checked = _Options.IsHerausgabe
            Me.chkSammlung.Checked = _Options.IsSammlung
            Me.chkFlagService.Checked = _Options.IsFlagService
            Me.chkQuelle.Checked = _Options.IsQuelle
            Me.chkHerkunft.Checked = _Options.IsHerkunft
            Me.chkVerwendung.Checked = _Options.IsVerwendung

            Me.chkBiotop.Checked = _Options.IsBiotop
            Me.chkHoehe.Checked = _Options.IsHoehe
            Me.chkRegion.Checked = _Options.IsRegion

            _NoToDo = False
            _ReadSettings = True

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' With no changes it returns True without calling the settings object. Otherwise it returns
    ''' the result of _Options.Store, or False if that throws.
    ''' </summary>
    Public Function Store() As Boolean

        Try
            If _HasChanged Then
                Return _Options.Store
            End If
            Return True
        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' One handler serves all 21 checkboxes. It copies every checkbox, not just the sender, so the
    ''' settings always mirror the whole panel.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDetails.CheckedChanged, chkBluehend.CheckedChanged, chkAnzahl_maennlich.CheckedChanged, chkEinheit.CheckedChanged, chkAllochthonie.CheckedChanged, chkQualitaet.CheckedChanged, chkReproduktion.CheckedChanged, chkVerhalten.CheckedChanged, chkAnzahl.CheckedChanged, chkWeitereBeobachter.CheckedChanged, chkHerausgabe.CheckedChanged, chkSammlung.CheckedChanged, chkFlagService.CheckedChanged, chkQuelle.CheckedChanged, chkHerkunft.CheckedChanged, chkVerwendung.CheckedChanged, chkHoehe.CheckedChanged, chkBiotop.CheckedChanged, chkRegion.CheckedChanged, chkNachweistyp.CheckedChanged, chkBestimmer.CheckedChanged
        Try
            If Not _NoToDo Then
                _HasChanged = True

                _Options.IsAllochthonie = Me.chkAllochthonie.Checked
                _Options.IsAnzahlBluehend = Me.chkBluehend.Checked
                _Options.IsAnzahlDetails = Me.chkDetails.Checked
                _Options.IsAnzahlMaennlichWeiblich = Me.chkAnzahl_maennlich.Checked
                _Options.IsBestimmer = Me.chkBestimmer.Checked
                _Options.IsNachweistyp = Me.chkNachweistyp.Checked
                _Options.IsEinheit = Me.chkEinheit.Checked
                _Options.IsVerhalten = Me.chkVerhalten.Checked
                _Options.IsReproduktion = Me.chkReproduktion.Checked
                _Options.IsQualitaet = Me.chkQualitaet.Checked
                _Options.IsAnzahl = Me.chkAnzahl.Checked
                _Options.IsWeitereBeobachter = Me.chkWeitereBeobachter.Checked
                _Options.IsHerausgabe = Me.chkHerausgabe.Checked
                _Options.IsSammlung = Me.chkSammlung.Checked
                _Options.IsFlagService = Me.chkFlagService.Checked
                _Options.IsQuelle = Me.chkQuelle.Checked
                _Options.IsHerkunft = Me.chkHerkunft.Checked
                _Options.IsVerwendung = Me.chkVerwendung.Checked
                _Options.IsHoehe = Me.chkHoehe.Checked
                _Options.IsBiotop = Me.chkBiotop.Checked
                _Options.IsRegion = Me.chkRegion.Checked

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GroupPanel_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        ' The getter returns negative offsets, while the setter expects positive ones, so both
        ' coordinates are negated.
        Dim p As Point = Me.GroupPanel.AutoScrollPosition

        p.X = -p.X
        ' Example: scrolled 100 pixels down, the getter gives Y = -100. A wheel-up with Delta =
        ' 120 gives 100 - 1*50 = 50, scrolling up 50 pixels. Each notch moves 50 pixels, whatever
        ' the size of Delta.
        p.Y = -p.Y - Math.Sign(e.Delta) * 50

        Me.GroupPanel.AutoScrollPosition = p

    End Sub

    ''' <summary>
    ''' Selecting the panel when the control becomes visible lets it receive MouseWheel events
    ''' without a click first.
    ''' </summary>
    Private Sub SelectPanelForScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible Then
            GroupPanel.Select()
        End If
    End Sub

#End Region

End Class
