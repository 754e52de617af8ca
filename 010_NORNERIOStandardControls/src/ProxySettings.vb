''' <summary>
''' Holds proxy settings in a user control: a mode combo box plus address, port, user name and
''' password fields, exposed through typed properties and bundled into one clsProxyProperties by
''' Proxy. The chosen mode decides which fields are editable, and every change to the mode or to any
''' field raises ValueChanged. Setting Proxy writes the mode before the values, so the enabled state
''' is set right away. A test button sends one web request through the current settings and reports
''' the result in a message box.
''' </summary>
Public Class ProxySettings

    ''' <summary>
    ''' The numeric values, not the declaration order, are what the combo items carry, what Modus
    ''' returns and what Proxy copies into ProxyType, so renumbering changes the stored mode.
    ''' </summary>
    Public Enum eProxyType
        eNoProxy = 1
        eSystemProxy = 2
        eSystemProxyWithUserName = 3
        eSystemProxyAnonym = 5
        eUserProxy = 4
        eUserProxyAnonym = 6
    End Enum

    ''' <summary>
    ''' Raised for user edits and for programmatic changes alike, including the initial FillCombo
    ''' call in the constructor.
    ''' </summary>
    Public Event ValueChanged()

    Public Property AppTitle As String = "Proxy-Einstellungen"
    Public Property Modus As Integer
        Get
            ' A non-numeric combo value, such as no selection, falls back to eNoProxy.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboModus.Value) Then
                Return cboModus.Value
            Else
                Return eProxyType.eNoProxy
            End If
        End Get
        Set(value As Integer)
            cboModus.Value = value
            ' Called directly so the fields are enabled for the new mode as soon as Modus is
            ' assigned.
            cboModus_ValueChanged()
        End Set
    End Property
    Public Property Adresse As String
        Get
            Return txtAdresse.Value.Trim
        End Get
        Set(value As String)
            ' Trim is called on the incoming value, so the value must not be Nothing.
            txtAdresse.Value = value.Trim
        End Set
    End Property
    Public Property Port As Integer
        Get
            ' Blank or non-numeric text yields 0; for example, " 8080 " is trimmed and converted
            ' to 8080.
            If txtPort.Value.Trim = "" Then Return 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtPort.Value) Then
                Return txtPort.Value.Trim
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) Then
                txtPort.Value = value
            Else
                txtPort.Value = 0
            End If
        End Set
    End Property
    Public Property Benutzer As String
        Get
            Return txtBenutzer.Value.Trim
        End Get
        Set(value As String)
            txtBenutzer.Value = value.Trim
        End Set
    End Property
    Public Property Passwort As String
        Get
            ' Unlike Adresse and Benutzer, the password is not trimmed, so leading and trailing
            ' spaces stay part of it.
            Return txtPasswort.Value
        End Get
        Set(value As String)
            txtPasswort.Value = value
        End Set
    End Property
    Public Property Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties
        Get
            ' A new object is built on each read, so changes made to the returned instance do not
            ' reach the control. Fields that the mode has disabled are copied all the same.
            Dim result As New NORNERIO.Standard.BaseClasses.clsProxyProperties
            With result
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Modus) Then .ProxyType = Modus
                .Port = Port
                .Password = Passwort
                .UserName = Benutzer
                .URL = Adresse
            End With
            Return result
        End Get
        Set(value As NORNERIO.Standard.BaseClasses.clsProxyProperties)
            If value IsNot Nothing Then
                With value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.ProxyType) Then Modus = .ProxyType
                    Port = .Port
                    Passwort = .Password
                    Benutzer = .UserName
                    Adresse = .URL
                End With
            Else
                ' Nothing resets the control to the system proxy mode with empty text fields;
                ' assigning Nothing to the Integer Port stores 0.
                Modus = eProxyType.eSystemProxy
                Port = Nothing
                Passwort = ""
                Benutzer = ""
                Adresse = ""
            End If
        End Set
    End Property


    Private Sub FillCombo()
        With cboModus
            ' Turning sorting off keeps the items in the order they are added below.
            .IsSorted = False
            .Clear()
            .AddItem(eProxyType.eNoProxy, "Keinen Proxyserver")
            .AddItem(eProxyType.eSystemProxy, "System Proxyserver")
            .AddItem(eProxyType.eSystemProxyWithUserName, "System Proxyserver mit Authentifizierung")
            .AddItem(eProxyType.eSystemProxyAnonym, "System Proxyserver ohne Authentifizierung")
            .AddItem(eProxyType.eUserProxy, "Benutzer Proxyserver mit Authentifizierung")
            .AddItem(eProxyType.eUserProxyAnonym, "Benutzer Proxyserver ohne Authentifizierung")
            .Value = eProxyType.eNoProxy
        End With
        ' Sets the initial enabled state for eNoProxy, which disables all four fields.
        cboModus_ValueChanged()
    End Sub

    Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged
        ' Address and port are editable only for the two user proxy modes; user name and password
        ' only for eSystemProxyWithUserName and eUserProxy. A value outside the enum leaves the
        ' enabled state unchanged but still raises the event.
        Select Case cboModus.Value
            Case eProxyType.eNoProxy, eProxyType.eSystemProxy, eProxyType.eSystemProxyAnonym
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
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FillCombo()

    End Sub

    Private Sub cmdTestProxy_Click(sender As Object, e As EventArgs) Handles cmdTestProxy.Click
        Try
            Dim request As Net.WebRequest = Net.WebRequest.Create("https://www.google.de")
            ' Uses the current field values, even if they have not been saved anywhere, with a
            ' timeout of 10 seconds.
            request.Proxy = Proxy.Proxy
            request.Timeout = 10000
            Using response As Net.HttpWebResponse = request.GetResponse()
                ' A non-OK status shows a warning with its code; an error status that GetResponse
                ' throws as a WebException goes to the Catch below instead.
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    MessageBox.Show("Die Einstellungen sind gültig.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Die Einstellungen sind nicht gültig." & vbNewLine & vbNewLine & "HTTP-StatusCode: " & response.StatusCode, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Die Einstellungen sind nicht gültig." & vbNewLine & vbNewLine & "Fehlermeldung: " & ex.Message, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
