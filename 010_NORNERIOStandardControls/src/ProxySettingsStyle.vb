''' <summary>
''' Lets the user edit proxy settings through a mode combo box and four text fields for address,
''' port, user name and password. Each mode change runs cboModus_ValueChanged, which enables only
''' the fields that mode uses. The properties read and write the controls directly. Any combo or
''' field change is re-raised as the single ValueChanged event, so a host subscribes once and then
''' reads the properties.
''' </summary>
Public Class ProxySettingsStyle

    ''' <summary>
    ''' The values are not in display order: eUserProxy is 4 while eSystemProxyAnonym is 5.
    ''' </summary>
    Public Enum eProxyType
        eNoProxy = 1
        eSystemProxy = 2
        eSystemProxyWithUserName = 3
        eSystemProxyAnonym = 5

        eUserProxy = 4
        eUserProxyAnonym = 6
    End Enum

    Public Property Modus() As Integer
        Get
            ' A non-numeric value, such as an empty selection, falls back to eNoProxy (1) instead
            ' of failing the Integer conversion.
            If IsNumeric(cboModus.Value) Then
                Return cboModus.Value
            Else
                Return eProxyType.eNoProxy
            End If
        End Get
        Set(ByVal value As Integer)
            cboModus.Value = value
            ' Calling the handler directly makes the enable states and ValueChanged follow the new
            ' mode right after the assignment.
            cboModus_ValueChanged()
        End Set
    End Property
    Public Property Adresse() As String
        Get
            Return txtAdresse.Value.Trim
        End Get
        Set(ByVal value As String)
            txtAdresse.Value = value.Trim
        End Set
    End Property
    Public Property Port() As String
        Get
            ' Returned as trimmed text with no numeric check, so callers parse and validate the
            ' port themselves.
            Return txtPort.Value.Trim
        End Get
        Set(ByVal value As String)
            txtPort.Value = value
        End Set
    End Property
    Public Property Benutzer() As String
        Get
            Return txtBenutzer.Value.Trim
        End Get
        Set(ByVal value As String)
            txtBenutzer.Value = value.Trim
        End Set
    End Property
    Public Property Passwort() As String
        Get
            ' Unlike the other fields, the password is never trimmed, so leading and trailing
            ' spaces are kept.
            Return txtPasswort.Value
        End Get
        Set(ByVal value As String)
            txtPasswort.Value = value
        End Set
    End Property

#Region "Events"
    ''' <summary>
    ''' Carries no arguments, so handlers read the properties to get the new values.
    ''' </summary>
    Public Event ValueChanged()
#End Region

#Region "Laden"
    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because it uses cboModus and the text fields created
        ' there.
        FillCombo()
    End Sub

    Private Sub ProxySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPasswort.UseSystemPasswortChar = True
    End Sub

    Private Sub FillCombo()
        With cboModus
            ' Unsorted keeps the insertion order below rather than ordering by enum value or text.
            .IsSorted = False
            .Clear()
            .AddItem(eProxyType.eNoProxy, "Keinen Proxyserver verwenden")
            .AddItem(eProxyType.eSystemProxy, "System Proxyserver verwenden")
            .AddItem(eProxyType.eSystemProxyWithUserName, "System Proxyserver mit Authentifizierung verwenden")
            .AddItem(eProxyType.eSystemProxyAnonym, "System Proxyserver ohne Authentifizierung verwenden")
            .AddItem(eProxyType.eUserProxy, "Benutzer Proxyserver mit Authentifizierung verwenden")
            .AddItem(eProxyType.eUserProxyAnonym, "Benutzer Proxyserver ohne Authentifizierung verwenden")

            ' Selecting eNoProxy and running the handler disables all four fields from the start.
            .Value = eProxyType.eNoProxy
        End With

        cboModus_ValueChanged()
    End Sub
#End Region

#Region "Ereignisse"
    Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged

        ' For example, mode 3 enables only user name and password, while mode 6 enables only
        ' address and port. A value matching no case leaves the enable states unchanged but still
        ' raises ValueChanged.
        Select Case cboModus.Value
            Case eProxyType.eNoProxy
                txtAdresse.Enabled = False
                txtPort.Enabled = False
                txtBenutzer.Enabled = False
                txtPasswort.Enabled = False

            Case eProxyType.eSystemProxy
                txtAdresse.Enabled = False
                txtPort.Enabled = False
                txtBenutzer.Enabled = False
                txtPasswort.Enabled = False

            Case eProxyType.eSystemProxyAnonym
                txtAdresse.Enabled = False
                txtPort.Enabled = False
                txtBenutzer.Enabled = False
                txtPasswort.Enabled = False

            Case eProxyType.eSystemProxyWithUserName
                txtAdresse.Enabled = False
                txtPort.Enabled = False
                txtBenutzer.Enabled = True
                txtPasswort.Enabled = True

            Case eProxyType.eUserProxy
                txtAdresse.Enabled = True
                txtPort.Enabled = True
                txtBenutzer.Enabled = True
                txtPasswort.Enabled = True

            Case eProxyType.eUserProxyAnonym
                txtAdresse.Enabled = True
                txtPort.Enabled = True
                txtBenutzer.Enabled = False
                txtPasswort.Enabled = False
        End Select

        RaiseEvent ValueChanged()
    End Sub

    Private Sub txtAdresse_ValueChanged() Handles txtAdresse.ValueChanged
        RaiseEvent ValueChanged()
    End Sub

    Private Sub txtBenutzer_ValueChanged() Handles txtBenutzer.ValueChanged
        RaiseEvent ValueChanged()
    End Sub

    Private Sub txtPasswort_ValueChanged() Handles txtPasswort.ValueChanged
        RaiseEvent ValueChanged()
    End Sub

    Private Sub txtPort_ValueChanged() Handles txtPort.ValueChanged
        RaiseEvent ValueChanged()
    End Sub
#End Region

End Class
