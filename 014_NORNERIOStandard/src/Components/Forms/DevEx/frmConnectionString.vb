' Dialog for entering database connection details for SQL Server, Oracle or PostgreSQL and turning
' them into a connection string, either plain or encrypted. The two combo boxes decide which
' fields are labelled, enabled and required. GetConnectionString reads the fields into a
' clsUDLData object, and SetConnectionString does the reverse by parsing an existing string back
' into the fields. The shared _Acc object encrypts strings for display and also tests connections.
' Callers read ConnectionString after the dialog closes with OK, and the footer button that closed
' it decides whether that string comes back encrypted.
Imports NORNERIO.Standard.Components.Classes

Namespace Components.Forms.DevEx
Public Class frmConnectionString

#Region "propPrivate"

    ''' <summary>
    ''' Read by the ConnectionString property. It stays False while the form is open and is only
    ''' changed by the OK and Cancel footer handlers just before closing, so every in-form read
    ''' gives the plain string.
    ''' </summary>
    Private _UseEncrypted As Boolean = False
    Private _IsOkEncryptedVisible As Boolean = False
    ''' <summary>
    ''' Used for encrypting strings and for the connection test. cmdCheckData_Click replaces it with
    ''' a new instance, and later encryption calls then use that instance.
    ''' </summary>
    Private _Acc As New clsAccess

#End Region

#Region "propPublic"

    ''' <summary>
    ''' Setting this shows or hides the footer's cancel button. In this form that button closes the
    ''' dialog with OK and an encrypted string, so it is the "OK encrypted" choice.
    ''' </summary>
    Public Property IsOkEncryptedVisible As Boolean
        Get
            Return _IsOkEncryptedVisible
        End Get
        Set(value As Boolean)
            _IsOkEncryptedVisible = value
            If _IsOkEncryptedVisible = True Then
                FormFooter.CancelButtonVisible = True
            Else
                FormFooter.CancelButtonVisible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Result depends on the button that closed the form: plain after OK, encrypted after the
    ''' cancel button. It is an empty string when required fields are missing.
    ''' </summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Return GetConnectionString(_UseEncrypted)
        End Get
    End Property

#End Region

#Region "propProtected"

    ''' <summary>
    ''' The combo stores the enum's integer as text (see the constructor), so the value is converted
    ''' back to an integer before the cast.
    ''' </summary>
    Private ReadOnly Property DBMS As Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS
        Get
            Return CType(CInt(cboDataBaseType.Value), Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS)
        End Get
    End Property

    Private ReadOnly Property CredentialsMode As eCredentialsMode
        Get
            Return CType(CInt(cboCredentials.Value), eCredentialsMode)
        End Get
    End Property

#End Region

#Region "Enumerationen"

    Private Enum eCredentialsMode As Integer
        WindowsAuthentifizierung = 1
        SQLServerAuthentifizierung = 2
    End Enum

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Both combos use the enum's integer as the item key and a German caption as the display text.
    ''' The form starts with SQL Server and Windows authentication selected.
    ''' </summary>
    Public Sub New()
        Call MyBase.New()

        InitializeComponent()

        With cboDataBaseType
            .Clear()
            .AddItem(CInt(Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer).ToString, "Microsoft SQL-Server Datenbank")
            .AddItem(CInt(Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle).ToString, "Oracle Datenbank")
            .AddItem(CInt(Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL).ToString, "PostgreSQL Datenbank")

            ' Picking SQL Server here is what lets the DBMS property and the change handlers read
            ' a valid value from the start.
            .Value = CInt(Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer).ToString
        End With

        With cboCredentials
            .Clear()
            .AddItem(CInt(eCredentialsMode.WindowsAuthentifizierung).ToString, "Windows Authentifizierung")
            .AddItem(CInt(eCredentialsMode.SQLServerAuthentifizierung).ToString, "SQL-Server Authentifizierung")

            .Value = CInt(eCredentialsMode.WindowsAuthentifizierung).ToString
        End With

        ' The authentication row is kept visible for every DBMS. The change handler only enables
        ' or disables it.
        LayoutControlItemAuthTyp.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
    End Sub

#End Region


#Region "SetConnectionString"

    ''' <summary>
    ''' A blank or whitespace-only input leaves the form as it is. Otherwise the string is parsed,
    ''' the fields are filled per DBMS, and the rebuilt plain and encrypted strings are shown for
    ''' comparison.
    ''' </summary>
    Public Sub SetConnectionString(ConnectionString As String)
        If ConnectionString.Trim = "" Then Exit Sub

        Dim _oObject As New Components.clsUDLData
        With _oObject
            .FromConnectionString(ConnectionString)

            ' Zuerst die DBMS setzen, da sich alles anderes darum dreht
            cboDataBaseType.Value = CInt(.DBMS).ToString

            ' Any values written by the DBMS change handler get overwritten, because the fields
            ' are filled only after cboDataBaseType is set.
            Select Case .DBMS

                Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' With integrated security, the user name and password boxes are left
                    ' untouched, because Windows authentication does not use them.
                    If .IntegratedSecurity = True Then
                        cboCredentials.Value = CInt(eCredentialsMode.WindowsAuthentifizierung).ToString
                    Else
                        cboCredentials.Value = CInt(eCredentialsMode.SQLServerAuthentifizierung).ToString
                        txtUsername.Text = .UserID
                        txtPassword.Value = .Password
                    End If

                    txtDatasource.Value = .DataSource
                    txtInitialCatalog.Value = .InitialCatalog

                Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    ' Oracle keeps host and SID together in DataSource, the same way
                    ' GetConnectionString writes them. For example, "dbhost/ORCL" gives host
                    ' "dbhost" and SID "ORCL". Only the first two parts are used. Without a slash,
                    ' the SID box keeps its previous value.
                    If .DataSource.Contains("/") Then
                        Dim sParts As String() = .DataSource.Split("/"c)
                        txtDatasource.Value = sParts(0).Trim
                        txtInitialCatalog.Value = sParts(1).Trim
                    Else
                        txtDatasource.Value = .DataSource.Trim
                    End If

                    txtUsername.Text = .UserID
                    txtPassword.Value = .Password

                Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    txtUsername.Text = .UserID
                    txtPassword.Value = .Password

                    txtDatasource.Value = .DataSource
                    txtInitialCatalog.Value = .InitialCatalog
            End Select

            ' This is the plain string, since _UseEncrypted is False while the form is open.
            ' Encrypting it separately fills the second box.
            Dim s As String = Me.ConnectionString.Trim
            Dim S1 As String = _Acc.ConnectionString_Encrypt(s)

            txtConnectionString.Value = s
            txtConnectionStringEncrypted.Value = S1
        End With
    End Sub

#End Region

#Region "EVENTS"

    ''' <summary>
    ''' Adapts labels and enabled states to the chosen DBMS. It clears host and database for every
    ''' type, and also clears user name and password for Oracle and PostgreSQL.
    ''' </summary>
    Private Sub cboDataBaseType_ValueChanged(Sender As Object) Handles cboDataBaseType.ValueChanged

        Select Case Me.DBMS

            ' User name and password keep their values here; for SQL Server their enabled state
            ' follows the selected credentials mode.
            Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                LayoutControlItemHost.Text = "Server- und Instanzname"
                LayoutControlItemDB.Text = "Datenbankname"
                LayoutControlItemUserName.Text = "Benutzername"
                txtDatasource.IsReadOnly = False
                txtInitialCatalog.IsReadOnly = False
                txtDatasource.Value = ""
                txtInitialCatalog.Value = ""
                LayoutControlItemAuthTyp.Enabled = True
                ' Compares the raw combo text with the SQL authentication key, so user name and
                ' password are enabled only in that mode.
                Dim bSqlAuth As Boolean = (CStr(cboCredentials.Value) = CInt(eCredentialsMode.SQLServerAuthentifizierung).ToString)
                LayoutControlItemPassword.Enabled = bSqlAuth
                LayoutControlItemUserName.Enabled = bSqlAuth

            Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                LayoutControlItemHost.Text = "Servername"
                LayoutControlItemDB.Text = "SID"
                LayoutControlItemUserName.Text = "Benutzername"
                txtDatasource.IsReadOnly = False
                txtInitialCatalog.IsReadOnly = False
                LayoutControlItemPassword.Enabled = True
                LayoutControlItemUserName.Enabled = True
                txtDatasource.Value = ""
                txtInitialCatalog.Value = ""
                txtUsername.Text = ""
                txtPassword.Value = ""
                ' Oracle and PostgreSQL always need explicit credentials here, so the Windows or
                ' SQL authentication choice is disabled.
                LayoutControlItemAuthTyp.Enabled = False


            Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                LayoutControlItemHost.Text = "Servername"
                LayoutControlItemDB.Text = "Datenbank"
                LayoutControlItemUserName.Text = "Benutzername"
                txtDatasource.IsReadOnly = False
                txtInitialCatalog.IsReadOnly = False
                LayoutControlItemUserName.Enabled = True
                LayoutControlItemPassword.Enabled = True
                txtDatasource.Value = ""
                txtInitialCatalog.Value = ""
                txtUsername.Text = ""
                txtPassword.Value = ""
                LayoutControlItemAuthTyp.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Only matters for SQL Server. For the other DBMS types the credentials rows stay enabled, as
    ''' set by the DBMS handler.
    ''' </summary>
    Private Sub cboCredentials_ValueChanged(Sender As Object) Handles cboCredentials.ValueChanged

        Select Case Me.DBMS

            Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer

                Select Case Me.CredentialsMode

                    Case eCredentialsMode.SQLServerAuthentifizierung
                        LayoutControlItemPassword.Enabled = True
                        LayoutControlItemUserName.Enabled = True

                    Case eCredentialsMode.WindowsAuthentifizierung
                        LayoutControlItemPassword.Enabled = False
                        LayoutControlItemUserName.Enabled = False
                End Select
        End Select
    End Sub

#End Region

#Region "GetConnectionString"

    ''' <summary>
    ''' Returns an empty string whenever a required field is blank. Host and database are required
    ''' for all DBMS types. User name and password are also required for Oracle and PostgreSQL, and
    ''' for SQL Server only in SQL authentication mode.
    ''' </summary>
    Private Function GetConnectionString(IsEncrypted As Boolean) As String
        Dim oUDLData As New Components.clsUDLData
        Dim s As String = ""

        If txtDatasource.Value.Trim = "" Then
            Return ""
        End If
        If txtInitialCatalog.Value.Trim = "" Then
            Return ""
        End If

        Select Case Me.DBMS

            Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                If txtUsername.Text.Trim = "" Then
                    Return ""
                End If
                If txtPassword.Value.Trim = "" Then
                    Return ""
                End If

                With oUDLData
                    .DBMS = Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    .ProviderName = "OraOLEDB.Oracle.1"
                    ' Joins host and SID with "/", the form that SetConnectionString splits again.
                    ' For example, "dbhost" and "ORCL" become "dbhost/ORCL".
                    .DataSource = txtDatasource.Value.Trim & "/" & txtInitialCatalog.Value.Trim
                    .UserID = txtUsername.Text.Trim
                    .Password = txtPassword.Value.Trim
                End With
                s = oUDLData.GetConnectionString(False, False)

            Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                If txtUsername.Text.Trim = "" Then
                    Return ""
                End If
                If txtPassword.Text.Trim = "" Then
                    Return ""
                End If

                With oUDLData
                    .DBMS = Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    .ProviderName = "NPGSQL"
                    .DataSource = txtDatasource.Value.Trim
                    .InitialCatalog = txtInitialCatalog.Value.Trim
                    .UserID = txtUsername.Text.Trim
                    .Password = txtPassword.Value.Trim
                End With
                s = oUDLData.GetConnectionString(False, False)

            Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                With oUDLData
                    .DBMS = Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    .ProviderName = "SQLOLEDB.1"
                    .DataSource = txtDatasource.Value.Trim
                    .InitialCatalog = txtInitialCatalog.Value.Trim

                    ' In Windows mode only IntegratedSecurity is set, so any text in the user name
                    ' and password boxes is ignored.
                    Select Case Me.CredentialsMode

                        Case eCredentialsMode.SQLServerAuthentifizierung
                            If txtUsername.Text.Trim = "" Then
                                Return ""
                            End If
                            If txtPassword.Value.Trim = "" Then
                                Return ""
                            End If

                            .IntegratedSecurity = False
                            .UserID = txtUsername.Text.Trim
                            .Password = txtPassword.Value.Trim

                        Case eCredentialsMode.WindowsAuthentifizierung
                            .IntegratedSecurity = True
                    End Select
                End With
                s = oUDLData.GetConnectionString(False, False)

            ' A combo value outside the three known DBMS types yields no connection string.
            Case Else
                Return ""

        End Select

        ' Encryption is applied last, to the finished plain string, so the encrypted form always
        ' matches the plain one built above.
        If IsEncrypted = True Then
            s = _Acc.ConnectionString_Encrypt(s)
        End If

        Return s
    End Function

#End Region

#Region "btn&Footer"

    ''' <summary>
    ''' Closes with Cancel, so a caller checking for OK treats this as an abort.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        'ApplyButtonClick 
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Chooses the plain string for the caller's later read of ConnectionString.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        'OK-Button 

        _UseEncrypted = False
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Despite its name, this also closes with OK, but it selects the encrypted string.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        'Abbrechen-Button 

        _UseEncrypted = True
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

#End Region

#Region "cmdCheckData_Click"

    ''' <summary>
    ''' Tests the current plain string by opening a connection. A Nothing result and a thrown
    ''' exception are both reported as warnings, the latter with the exception text.
    ''' </summary>
    Private Sub cmdCheckData_Click(sender As Object, e As EventArgs) Handles cmdCheckData.Click
        Dim s As String = ConnectionString

        If s.Trim = "" Then
            MessageBox.Show("Es wurden keine gültigen Verbindungsinformationen eingegeben.", "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' The wait cursor is set and pending messages are processed so that it appears before
            ' the blocking connection attempt.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            _Acc = New Components.clsAccess

            Try
                Dim db As Object = _Acc.ConnectDataBase_ConnectionString(s, False)

                ' The cursor is reset in both the success path and the Catch block, so it never
                ' stays as the wait cursor after a failure.
                UseWaitCursor = False
                Cursor = Cursors.Default
                Application.DoEvents()

                If db Is Nothing Then
                    MessageBox.Show("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("Das Testen der Verbindung war erfolgreich.", "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                UseWaitCursor = False
                Cursor = Cursors.Default
                Application.DoEvents()

                MessageBox.Show("Es wurden keine gültigen Verbindungsinformationen eingegeben:" & vbCrLf & vbCrLf & ex.Message, "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

#End Region

#Region "cmdGetConnectionString_Click"

    ''' <summary>
    ''' Lets the user see the plain and encrypted strings for the current fields without closing the
    ''' dialog.
    ''' </summary>
    Private Sub cmdGetConnectionString_Click(sender As Object, e As EventArgs) Handles cmdGetConnectionString.Click
        Dim s As String = Me.ConnectionString.Trim
        Dim S1 As String = _Acc.ConnectionString_Encrypt(s)

        txtConnectionString.Value = s
        txtConnectionStringEncrypted.Value = S1
    End Sub

#End Region

End Class
End Namespace
