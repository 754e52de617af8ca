' Shows and edits two user-management options, login use and mouse cursor simulation, held in a
' clsUserManagementSettings object bound to a clsApplication. The constructor assigns Application,
' which creates that settings object, so it exists before LoadData or Store run. LoadData fills
' the checkboxes with change tracking suppressed, checkbox edits copy both values into the
' settings, and Store writes them only after such an edit.
Imports NORNERIO.MultiBaseCS.BaseClasses
Public Class ctlBenutzerverwaltung

    Public Event ResetMessages()


    Private _Settings As clsUserManagementSettings = Nothing
    Private _App As New clsApplication()


    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' The first assignment creates the settings object; later assignments only repoint it,
            ' so one settings instance is kept.
            If _Settings Is Nothing Then
                _Settings = New clsUserManagementSettings(_App)
            Else
                _Settings.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gibt an, ob Eigenschaften dieser Liste in dieser Instanz geändert wurden.
    ''' </summary>
    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Private _HasChanged As Boolean = False

    Private _NoToDo As Boolean = False
    Private _IsLoadet As Boolean = False

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()
        InitializeComponent()
        Me.Application = Application
    End Sub


    Public Function LoadData() As Boolean
        Return ReadSettings()
    End Function


    Public Function Store() As Boolean
        Try
            ' When nothing changed, no write happens and True is returned; an exception while
            ' storing returns False instead of propagating.
            If _HasChanged Then
                Return _Settings.Store()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Private Function ReadSettings() As Boolean
        Dim bHasChanged As Boolean = False
        Try
            If _Settings.Application Is Nothing Then
                Return False
            End If

            ' _NoToDo makes ControlChanged ignore the programmatic checkbox updates below, and the
            ' saved flag is restored so loading never marks the control as changed.
            _NoToDo = True
            bHasChanged = _HasChanged

            ' These checks depend on the enum's ordering: below Admin shows the notice, Controler
            ' or higher may toggle cursor simulation, and only Admin may toggle login.
            If _Settings.Application.User.UserGroup < clsEnums.eUserGroup.Admin Then
                Me.Header1.Values.Description = "Die Benutzerverwaltung ist unter dem Admin-Login verfügbar."
            End If

            Me.chkUseLogin.Enabled = (_Settings.Application.User.UserGroup = clsEnums.eUserGroup.Admin)
            Me.chkSimulateMouseCursor.Enabled = (_Settings.Application.User.UserGroup >= clsEnums.eUserGroup.Controler)
            Me.lblInfo.Visible = (_Settings.Application.User.UserGroup < clsEnums.eUserGroup.Admin)

            Me.chkUseLogin.Checked = _Settings.UseLogin
            Me.chkSimulateMouseCursor.Checked = _Settings.SimulateMouseCursor

            _HasChanged = bHasChanged
            _NoToDo = False
            Return True
        Catch ex As Exception
            _NoToDo = False
            _HasChanged = bHasChanged
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Both checkboxes share this handler, which copies both states into the settings each time.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUseLogin.CheckedChanged, chkSimulateMouseCursor.CheckedChanged
        If _NoToDo Then Exit Sub
        _HasChanged = True
        _Settings.UseLogin = chkUseLogin.Checked
        _Settings.SimulateMouseCursor = chkSimulateMouseCursor.Checked
    End Sub


End Class
