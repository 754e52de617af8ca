''' <summary>
''' A user control that shows two settings as check boxes, loads them from a settings object bound
''' to the application, and writes them back only after an edit. LoadData fills the boxes and sets
''' which ones are enabled from the user's group. Each box change copies both values into the
''' settings object, and Store persists them.
''' </summary>
Public Class ctlBenutzerverwaltung

#Region "Member"
    Private _Settings As clsUserManagementSettings = Nothing
    Private _App As New clsApplication
    Private _HasChanged As Boolean = False
    Private _NoToDo As Boolean = False
#End Region

#Region "Events"
    Public Event ResetMessages()
#End Region

#Region "Properties"

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' The first assignment, which the constructor makes, builds the settings object; later
            ' assignments only rebind it to the new application.
            If _Settings Is Nothing Then
                _Settings = New clsUserManagementSettings(_App)
            Else
                _Settings.Application = _App
            End If
        End Set
    End Property

    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

#End Region

#Region "Functions"
    Public Sub New(ByVal Application As clsApplication)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Application = Application
    End Sub

    Public Function LoadData() As Boolean
        Return ReadSettings()
    End Function

    Public Sub Store()
        If _HasChanged Then
            _Settings.Store()
        End If
    End Sub

#End Region

#Region "Read"
    ''' <summary>
    ''' Returns False without touching the controls when no application is bound. While filling the
    ''' boxes, _NoToDo makes ControlChanged ignore their events, and the earlier _HasChanged value
    ''' is restored afterwards.
    ''' </summary>
    Private Function ReadSettings() As Boolean
        Dim HasChanged As Boolean = False
        If _Settings.Application Is Nothing Then
            Return False
        End If
        _NoToDo = True
        HasChanged = _HasChanged

        If _Settings.Application.User.UserGroup < clsEnums.eUserGroup.DatenbankAdmin_4 Then
            Header1.Values.Description = "Die Benutzerverwaltung ist unter dem Admin-Login verfügbar."
        End If

        chkUseLogin.Enabled = _Settings.Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4
        chkSimulateMouseCursor.Enabled = CInt(_Settings.Application.User.UserGroup) >= 3
        lblInfo.Visible = _Settings.Application.User.UserGroup < clsEnums.eUserGroup.DatenbankAdmin_4

        chkUseLogin.Checked = _Settings.UseLogin
        chkSimulateMouseCursor.Checked = _Settings.SimulateMouseCursor

        _HasChanged = HasChanged
        _NoToDo = False
        Return True
    End Function
#End Region

#Region "Control Events"
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkUseLogin.CheckedChanged, chkSimulateMouseCursor.CheckedChanged
        If _NoToDo Then
            Exit Sub
        End If
        _HasChanged = True

        _Settings.UseLogin = chkUseLogin.Checked
        ' Reads the value back from the settings object, so the box shows what the settings hold
        ' after the assignment.
        chkUseLogin.Checked = _Settings.UseLogin

        _Settings.SimulateMouseCursor = chkSimulateMouseCursor.Checked
    End Sub

#End Region

End Class
