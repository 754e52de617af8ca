' An options page that shows the user-management settings as two checkboxes and saves them.
' LoadData creates or rebinds the settings object and calls ReadSettings, which fills the
' checkboxes while the Laedt flag is set. ControlChanged marks the page as changed and copies the
' checkbox states into the settings object. Store persists them only if a change was marked, then
' clears that mark.
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
Public Class ctlBenutzerverwaltung
    Inherits ctlOptionsseite

    ''' <summary>
    ''' Die Benutzerverwaltungs-Optionen.
    ''' </summary>
    Dim _Settings As clsUserManagementSettings = Nothing

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Benutzerverwaltung"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
        Get
            Return NORNERIO.Standard.RessourcenFiles.eIcons32.IconSetIND_Network_Cog_b_32
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Benutzerverwaltung
        End Get
    End Property

    Public Sub New()

        'Befehle wird vom Windows Form-Designer benötigt.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.

    End Sub

    Public Sub New(Application As clsApplication)

        'Befehle wird vom Windows Form-Designer benötigt.
        InitializeComponent()

        Me.Application = Application

    End Sub

    Public Overrides Sub LoadData()

        If App Is Nothing Then Exit Sub
        ' The settings object is reused across loads, but it is pointed at the current App each
        ' time.
        If _Settings Is Nothing Then _Settings = New clsUserManagementSettings(App) Else _Settings.Application = App

        ReadSettings()

    End Sub

    Public Overrides Sub Store()

        If _Settings Is Nothing Then Exit Sub
        ' If nothing was edited since the last load or store, nothing is written.
        If Not HasChanged Then Exit Sub

        _Settings.Store()

        VergissAenderung()

    End Sub

    Private Sub ReadSettings()

        If _Settings.Application Is Nothing Then Exit Sub

        ' While Laedt is set, ControlChanged ignores the CheckedChanged events raised when the
        ' checkboxes are filled below, so loading does not count as an edit.
        Laedt = True

        Dim IsAdmin As Boolean = (_Settings.Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4)
        ' Any user group with a value of 3 or higher may change the mouse-cursor option. Only the
        ' database admin group may change the login option.
        Dim IsPowerOrAdmin As Boolean = (_Settings.Application.User.UserGroup >= 3)

        chkUseLogin.Enabled = IsAdmin
        chkSimulateMouseCursor.Enabled = IsPowerOrAdmin

        ' The admin hint and info items are shown only to users who are not admins.
        itemHinweisAdmin.Visibility = ZeigeWenn(Not IsAdmin)
        itemInfo.Visibility = ZeigeWenn(Not IsAdmin)

        chkUseLogin.Checked = _Settings.UseLogin
        chkSimulateMouseCursor.Checked = _Settings.SimulateMouseCursor

        Laedt = False

    End Sub

    Private Shared Function ZeigeWenn(Bedingung As Boolean) As LayoutVisibility
        If Bedingung Then Return LayoutVisibility.Always Else Return LayoutVisibility.Never
    End Function

    ''' <summary>
    ''' Gibt alle Control-Synonyme und ihre Übersetzung zurück.
    ''' </summary>
    Protected Overrides Function Synonyme() As Generic.Dictionary(Of String, String)

        ' Add throws if the base dictionary already contains either key.
        Dim Liste As Generic.Dictionary(Of String, String) = MyBase.Synonyme()

        Liste.Add("chkUseLogin", "Anmeldung Login Kennwort Passwort Benutzerkonto Rechte Rollen Admin")
        Liste.Add("chkSimulateMouseCursor", "Bildschirmschoner Standby Ruhezustand Import Export Maus")

        Return Liste

    End Function

    Private Sub ControlChanged(sender As Object, e As EventArgs) _
            Handles chkUseLogin.CheckedChanged, chkSimulateMouseCursor.CheckedChanged

        If Laedt Then Exit Sub

        MerkeAenderung()

        _Settings.UseLogin = chkUseLogin.Checked
        ' The checkbox is written back from the settings object, so it shows the value that object
        ' holds after the assignment.
        chkUseLogin.Checked = _Settings.UseLogin
        _Settings.SimulateMouseCursor = chkSimulateMouseCursor.Checked

    End Sub

End Class
End Namespace
