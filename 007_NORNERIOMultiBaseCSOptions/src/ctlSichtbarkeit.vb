' Shows and edits which record fields are visible, by mirroring yes/no flags of a
' clsViewControlSettings object onto checkboxes. Setting Application creates or rebinds that
' settings object, and the constructor does this before anything else runs. LoadData copies the
' flags into the checkboxes once, while _NoToDo keeps the change handler quiet. After that, any
' user toggle copies every checkbox back into the settings and marks the control changed. Store
' then persists the settings only if such a toggle happened.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class ctlSichtbarkeit

#Region "Eigenschaften"
    'lokales Einstellungsobjekt
    Private _Options As clsViewControlSettings = Nothing
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Set to True only by ControlChanged, and nothing shown resets it, so after the first toggle
    ''' every later Store call persists.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' While True, ControlChanged returns at once, so the Checked assignments made inside LoadData
    ''' neither count as user edits nor write half-loaded values back.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Makes LoadData a one-time load: later calls return True without overwriting checkboxes the
    ''' user may have edited.
    ''' </summary>
    Private _ReadSettings As Boolean = False


#Region "Einstellungseigenschaften"

    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' The first assignment builds the settings object; later ones only rebind the existing
            ' object, so values it already holds are kept.
            If _Options Is Nothing Then
                _Options = New clsViewControlSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    Public ReadOnly Property HasChanged() As Boolean
        Get
            HasChanged = _HasChanged
        End Get
    End Property


#End Region

#End Region

    Public Sub New(Application As clsApplication)
        InitializeComponent()

        ' Goes through the property so _Options exists before LoadData or Store touch it.
        Me.Application = Application
    End Sub

    Public Function LoadData() As Boolean
        Try

            If _ReadSettings = True Then Return True

            _NoToDo = True

            'Sichtbarkeit von Feldern
            chkAllochthonie.Checked = _Options.IsAllochthonie
            chkBluehend.Checked = _Options.IsAnzahlBluehend
            chkDetails.Checked = _Options.IsAnzahlDetails
            chkAnzahl_maennlich.Checked = _Options.IsAnzahlMaennlichWeiblich
            chkBestimmer.Checked = _Options.IsBestimmer
            chkBiotop.Checked = _Options.IsBiotop
            chkEinheit.Checked = _Options.IsEinheit
            chkHerkunft.Checked = _Options.IsHerkunft
            chkHoehe.Checked = _Options.IsHoehe
            chkQualitaet.Checked = _Options.IsQualitaet
            chkQuelle.Checked = _Options.IsQuelle
            chkRegion.Checked = _Options.IsRegion
            chkSammlung.Checked = _Options.IsSammlung
            chkSynchronisation.Checked = _Options.IsSynchronisation
            chkHerausgabe.Checked = _Options.IsHerausgabe
            chkVerwendung.Checked = _Options.IsVerwendung
            chkWeitereBeobachter.Checked = _Options.IsWeitereBeobachter

            ' If any assignment above throws, False is returned with _NoToDo still True, so later
            ' toggles are ignored.
            _NoToDo = False
            _ReadSettings = True

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Store() As Boolean
        Try
            'nur geänderte Einstellungen speichern
            If _HasChanged Then
                Return _Options.Store
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     chkBestimmer.CheckedChanged, chkSammlung.CheckedChanged, chkQuelle.CheckedChanged, chkHerkunft.CheckedChanged, _
     chkSynchronisation.CheckedChanged, chkHerausgabe.CheckedChanged, chkVerwendung.CheckedChanged, _
     chkRegion.CheckedChanged, chkHoehe.CheckedChanged, chkBiotop.CheckedChanged, chkQualitaet.CheckedChanged, _
     chkAllochthonie.CheckedChanged, chkEinheit.CheckedChanged, chkAnzahl_maennlich.CheckedChanged, _
     chkBluehend.CheckedChanged, chkDetails.CheckedChanged, chkWeitereBeobachter.CheckedChanged

        Try
            If _NoToDo Then Exit Sub

            'Sichtbarkeit von Feldern
            _HasChanged = True

            ' All seventeen checkboxes are copied, not just the sender, so the settings always
            ' match the whole form.
            _Options.IsAllochthonie = chkAllochthonie.Checked
            _Options.IsAnzahlBluehend = chkBluehend.Checked
            _Options.IsAnzahlDetails = chkDetails.Checked
            _Options.IsAnzahlMaennlichWeiblich = chkAnzahl_maennlich.Checked
            _Options.IsBestimmer = chkBestimmer.Checked
            _Options.IsBiotop = chkBiotop.Checked
            _Options.IsEinheit = chkEinheit.Checked
            _Options.IsHerkunft = chkHerkunft.Checked
            _Options.IsHoehe = chkHoehe.Checked
            _Options.IsQualitaet = chkQualitaet.Checked
            _Options.IsQuelle = chkQuelle.Checked
            _Options.IsRegion = chkRegion.Checked
            _Options.IsSammlung = chkSammlung.Checked
            _Options.IsSynchronisation = chkSynchronisation.Checked
            _Options.IsHerausgabe = chkHerausgabe.Checked
            _Options.IsVerwendung = chkVerwendung.Checked
            _Options.IsWeitereBeobachter = chkWeitereBeobachter.Checked
        Catch ex As Exception
        End Try
    End Sub

End Class
