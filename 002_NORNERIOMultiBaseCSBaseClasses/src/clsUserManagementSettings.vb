' Holds two user-management settings. UseLogin is read from and written to the admin user record
' in the database, and SimulateMouseCursor is kept in the registry under the
' "UserManagementSettings" section. Changing UseLogin passes through guards: a database-type
' check, an admin password prompt, and, when enabling, handling of special database kinds. A
' change only updates the field in memory, and Store must be called to persist it.
Option Explicit On 

Imports System.Windows.Forms
Imports NORNERIO.Standard.Components.Forms

Public Class clsUserManagementSettings


#Region "Declarations"
' Constants 
Private Const cAppTitle As String = "MultiBaseCS"
Private Const cSection As String = "UserManagementSettings"

' Objects
Private _App As clsApplication
#End Region 'Declarations 

#Region "Properties"
Property Application As clsApplication
    Get
        Return _App
    End Get
    Set(ByVal value As clsApplication)
        _App = value
        LoadData()
    End Set
End Property

Private _UseLogin As Boolean = False
''' <summary>
''' Setting the current value again does nothing. Every real change needs a correct password in
''' QueryUseLogin, and enabling can also be refused or can alter the database first.
''' </summary>
Property UseLogin As Boolean
    Get
        Return _UseLogin
    End Get
    Set(ByVal value As Boolean)
        If _UseLogin = value Then Return

        If value = True Then
            ' Outside the Server app type, enabling on a MultiBaseCS-Home database is refused
            ' before any password is asked. On a server the check is skipped, so the later block
            ' offers to remove the Home status instead.
            If _App.Version.AppType <> clsEnums.eAppType.Server Then
                If _App.NetObjects.Functions.IsMultiBaseCSHomeDataBase(_App.Database.OLEDBConnection, _App.Database.OLEDBTransaction) Then
                    MessageBox.Show("Diese Datenbank ist eine MultiBaseCS-Home Datenbank." & vbNewLine &
                    "Sie können auf dieser Datenbank die Benutzerverwaltung nicht aktivieren.", _App.Version.AppTitle,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Property
                End If
            End If
        End If

        ' Cancelling the password dialog leaves UseLogin unchanged, for disabling as well as
        ' enabling.
        If QueryUseLogin(value) = False Then
            Exit Property
        End If

        If value = True Then
            If _App.NetObjects.Functions.IsMultiBaseCSHomeDataBase(_App.Database.OLEDBConnection, _App.Database.OLEDBTransaction) Then

                Dim dr As DialogResult = MessageBox.Show("Diese Datenbank ist eine MultiBaseCS-Home Datenbank." & vbNewLine &
                         "Um die Benutzerverwaltung aktivieren zu können, muss der Datenbankstatus [MultiBaseCS-Home] entfernt werden." & vbNewLine &
                         "Möchten Sie den Datenbankstatus [MultiBaseCS-Home] entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If dr <> DialogResult.Yes Then Exit Property

                ' The table is dropped at once, before _UseLogin is set and independently of
                ' Store, so the Home status is gone even if the setting is never saved.
                _App.Database.Execute("DROP TABLE MultiBaseCS_Home")

            ElseIf _App.NetObjects.Functions.IsMultiBaseCSBirdBaseBeringerDataBase(_App.Database.OLEDBConnection,
                                                               _App.Database.OLEDBTransaction) Then
                MessageBox.Show(
                    "Diese Datenbank ist eine MultiBaseCS-BirdBase-Beringer Datenbank." & vbNewLine &
                    "Sie können die Benutzerverwaltung für diese Datenbank nicht aktivieren.",
                    _App.Version.AppTitle, MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
                Exit Property
            End If
        End If

        _UseLogin = value
    End Set
End Property

Property SimulateMouseCursor As Boolean = False

#End Region 'Properties 


#Region "Methods"

Private Sub LoadData()
    ReadFromDataBase()
End Sub

''' <summary>
''' Returns without change when there is no application or no open OLE DB connection, so _UseLogin
''' keeps its previous value.
''' </summary>
Private Sub ReadFromDataBase()
    If _App Is Nothing Then Return
    If _App.Database.OLEDBConnection Is Nothing Then Return

    ' UseLogin comes from the admin user record loaded through clsUser, not from the registry.
    Dim u As New clsUser(_App, "")
    u.LoadAdmin()

    _UseLogin = u.UseLogin
    SimulateMouseCursor = _App.NetObjects.Registry.Get34uAppSetting(cAppTitle, cSection, "SimulateMouseCursor", CStr(SimulateMouseCursor))
End Sub

Public Sub Store()
    If _App Is Nothing Then Return
    If _App.Database.OLEDBConnection Is Nothing Then Return

    Dim u As New clsUser(_App, "")
    u.LoadAdmin()

    ' The admin record is reloaded and only its UseLogin is overwritten before being stored.
    ' SimulateMouseCursor is saved as CStr of the Boolean, "True" or "False".
    u.UseLogin = UseLogin
    u.Store("")

    _App.NetObjects.Registry.Save34uAppSetting(cAppTitle, cSection, "SimulateMouseCursor", CStr(SimulateMouseCursor))
End Sub

Private Function QueryUseLogin(ByVal IsForActivation As Boolean) As Boolean
    Using Frm As New frmInputExt(_App.Version.AppTitle,
            If(IsForActivation, "Benutzerverwaltung aktivieren", "Benutzerverwaltung deaktivieren"), "")

    With Frm
        .UseSystemPasswordChar = True
        .IsShowCaption = True
        .Caption = "Bitte geben Sie das Kennwort für das Admin-Konto ein."
        .IsMultiLine = False
        .Height = 140
        .Width = 400
    End With

    ' Repeats until the typed password passes _App.User.CheckPWD or the dialog is closed without
    ' OK. The field is cleared on each pass, and the Using block disposes the form on either
    ' return.
    While True
        Frm.Value = ""
        If Frm.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
            Return False
        Else
            If _App.User.CheckPWD(Frm.Value) = False Then
                _App.ShowMsgBox_Error("Das eingegebene Kennwort ist nicht korrekt.")
            Else
                Return True
            End If
        End If
    End While
    End Using
End Function

#End Region 'Methods

Sub New(ByVal Application As clsApplication)
    _App = Application
    LoadData
End Sub
End Class
