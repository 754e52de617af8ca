' Implements a user control that edits proxy settings through a mode combo and four text fields,
' and converts them to and from a clsProxyProperties object. The constructor fills the combo
' first. Any change to the mode or to a field raises the single ValueChanged event, so a host only
' needs to handle that one event. The selected mode decides which fields are enabled. A test
' button sends a web request through the proxy built from the current values and shows the outcome
' in a message box.
Imports System.Net
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class ProxySettings

    ''' <summary>
    ''' These values are the item keys that FillCombo adds to cboModus. The numeric order (5 before
    ''' 4) differs from the display order. The Proxy property maps Modus to Enums.eProxyType by
    ''' number.
    ''' </summary>
    Enum eProxyType
        eNoProxy = 1
        eSystemProxy = 2
        eSystemProxyWithUserName = 3
        eSystemProxyAnonym = 5
        eUserProxy = 4
        eUserProxyAnonym = 6
    End Enum

    Public Event ValueChanged()

    Public Property AppTitle As String = "Proxy-Einstellungen"

    Public Property Modus() As Integer
        Get
            ' Falls back to 1 (no proxy) when the combo value is not numeric, for example when
            ' nothing is selected.
            Return If(clsGlobalFunctions.IsNumber(cboModus.Value), CInt(cboModus.Value), 1)
        End Get
        Set(ByVal Value As Integer)
            cboModus.Value = Value
            ' Calls the handler directly, so field enablement is refreshed and ValueChanged is
            ' raised by the setter itself.
            cboModus_ValueChanged()
        End Set
    End Property

    Public Property Adresse() As String
        Get
            Return txtAdresse.Value.Trim()
        End Get
        Set(ByVal value As String)
            txtAdresse.Value = value.Trim()
        End Set
    End Property

    Public Property Port() As Integer
        Get
            ' Blank text yields 0. Non-numeric text such as "abc" also yields 0 through the next
            ' line.
            If txtPort.Value.Trim() = "" Then Return 0
            Return If(clsGlobalFunctions.IsNumber(txtPort.Value), CInt(txtPort.Value.Trim()), 0)
        End Get
        Set(ByVal value As Integer)
            txtPort.Value = If(clsGlobalFunctions.IsNumber(value), value, 0)
        End Set
    End Property

    Public Property Benutzer() As String
        Get
            Return txtBenutzer.Value.Trim()
        End Get
        Set(ByVal value As String)
            txtBenutzer.Value = value.Trim()
        End Set
    End Property

    Public Property Passwort() As String
        Get
            ' Unlike user name and address, the password is not trimmed, so leading and trailing
            ' spaces are kept.
            Return txtPasswort.Value
        End Get
        Set(ByVal value As String)
            txtPasswort.Value = value
        End Set
    End Property
    Public Property Proxy As clsProxyProperties
        Get
            ' Builds a new object on every read. Changing the returned object does not update the
            ' control; assign it back to Proxy to apply the changes.
            Dim _Proxy As New clsProxyProperties
            With _Proxy
                If clsGlobalFunctions.IsNumber(Modus) Then
                    .ProxyType = CType(Modus, Enums.eProxyType)
                End If
                .Port = Port
                .Password = Passwort
                .UserName = Benutzer
                .URL = Adresse
            End With
            Return _Proxy
        End Get
        Set(value As clsProxyProperties)
            ' Nothing resets the control to mode 2 (system proxy) with empty fields, not to the
            ' mode 1 that FillCombo selects.
            If value IsNot Nothing Then
                With value
                    If clsGlobalFunctions.IsNumber(.ProxyType) Then
                        ' Setting Modus updates field enablement before the field values below are
                        ' written.
                        Modus = CType(.ProxyType, Integer)
                    End If
                    Port = .Port
                    Passwort = .Password
                    Benutzer = .UserName
                    Adresse = .URL
                End With
            Else
                Modus = 2
                Port = 0
                Passwort = ""
                Benutzer = ""
                Adresse = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears, adds the items, and selects 1. The handler is then called so the initial enablement
    ''' matches "no proxy".
    ''' </summary>
    Private Sub FillCombo()
        With cboModus
            .Clear()
            .AddItem(1, "Keinen Proxyserver")
            .AddItem(2, "System Proxyserver")
            .AddItem(3, "System Proxyserver mit Authentifizierung")
            .AddItem(5, "System Proxyserver ohne Authentifizierung")
            .AddItem(4, "Benutzer Proxyserver mit Authentifizierung")
            .AddItem(6, "Benutzer Proxyserver ohne Authentifizierung")
            .Value = 1
        End With
        cboModus_ValueChanged()
    End Sub

    Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged
        ' Compares the combo value numerically with the enum. A value outside these cases changes
        ' no enablement but still raises ValueChanged.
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
        InitializeComponent()
        ' Must run after InitializeComponent, because cboModus is created there.
        FillCombo()
    End Sub

    Private Sub cmdTestProxy_Click(sender As Object, e As EventArgs) Handles cmdTestProxy.Click
        Try
            ' Proxy.Proxy supplies the proxy built from the current field values. The timeout is
            ' 10000 ms, which is 10 seconds.
            Dim Request As WebRequest = WebRequest.Create("https://www.google.de")
            Request.Proxy = Proxy.Proxy
            Request.Timeout = 10000

            ' GetResponse throws a WebException for HTTP error statuses, so those reach the Catch
            ' block with the exception message. The Else branch only sees non-OK responses that do
            ' not throw.
            Dim Response As HttpWebResponse = Request.GetResponse()

            If Response.StatusCode = HttpStatusCode.OK Then
                MessageBox.Show($"Die Einstellungen sind gültig.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show($"Die Einstellungen sind nicht gültig.{vbNewLine}{vbNewLine}HTTP-StatusCode: {CInt(Response.StatusCode)}", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Response.Close()
        Catch ex As Exception
            MessageBox.Show($"Die Einstellungen sind nicht gültig.{vbNewLine}{vbNewLine}Fehlermeldung: {ex.Message}", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cboModus_ValueChanged(Sender As Object) Handles cboModus.ValueChanged

    End Sub
    Private Sub txtAdresse_ValueChanged(Sender As Object) Handles txtAdresse.ValueChanged

    End Sub
    Private Sub txtPort_ValueChanged(Sender As Object) Handles txtPort.ValueChanged

    End Sub
    Private Sub txtBenutzer_ValueChanged(Sender As Object) Handles txtBenutzer.ValueChanged

    End Sub
    Private Sub txtPasswort_ValueChanged(Sender As Object) Handles txtPasswort.ValueChanged

    End Sub
End Class
End Namespace
