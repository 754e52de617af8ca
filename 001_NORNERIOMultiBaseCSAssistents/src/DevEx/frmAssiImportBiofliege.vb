' Wizard dialog that collects a connection string, a separately entered password and a year for
' importing from the Biofliege database. On load, saved settings are restored and any password in
' the stored connection string is split off into the password field. The ConnectionString property
' puts that password back in whenever it is read. Before finishing, the combined string is tested
' by opening and closing a connection, and it is saved only if the test succeeds.
Imports System.ComponentModel
Imports System.Data.Common
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>Assistent zum Import von Daten aus der Datenbank Biofliege.</summary>
Public Class frmAssiImportBiofliege

  ''' <summary>
  ''' Registry section under which the connection string and the year are saved on finish and
  ''' restored on load.
  ''' </summary>
  Private Const cRegistryName As String = "Assistents.frmAssiImportBiofliege"

  Private _App As clsApplication = Nothing

  ''' <summary>
  ''' Both password key spellings are recognised when splitting a connection string and when merging
  ''' a password back into one.
  ''' </summary>
  Private Shared ReadOnly cKennwortSchluessel() As String = {"Password", "Pwd"}


  Public ReadOnly Property Jahr() As Integer
    Get
      ' A non-numeric entry, such as an empty field, yields 0, which BeforeFinish then saves as an
      ' empty string rather than "0".
      If clsGlobalFunctions.IsNumber(txtJahr.Value) Then
        Return CInt(txtJahr.Value)
      Else
        Return 0
      End If
    End Get
  End Property


  Public ReadOnly Property ConnectionString() As String
    Get
      ' The password is merged in on every read, so the value that is tested and saved always
      ' carries the current password field.
      Return MitKennwort(txtConnectionString.Value, txtPassword.Value)
    End Get
  End Property


  Public Sub New(ByVal Application As clsApplication)
    MyBase.New()
    InitializeComponent()
    _App = Application
  End Sub


  Private Sub frmAssiImportBiofliege_Load(sender As Object, e As EventArgs) Handles Me.Load
    ' Back is hidden and finishing is allowed at once, so all checking happens in BeforeFinish.
    WizardControl.ZurueckSichtbar = False
    WizardControl.FertigErlaubt = True

    ' The stored value goes through VerbindungAnzeigen so that a saved password ends up in the
    ' password field and not in the visible connection string.
    VerbindungAnzeigen(_App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "ConnectionString", "", Nothing))
    txtJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", "")
  End Sub


  Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
    DialogResult = DialogResult.Cancel
    Close()
  End Sub


  Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
    DialogResult = DialogResult.OK
    Close()
  End Sub


  Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
    Dim tmpCon As Object = Nothing

    ' A password without a connection still counts as empty, because MitKennwort returns a blank
    ' connection unchanged.
    If ConnectionString.Trim() = "" Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Keine Verbindung angegeben", "Bitte geben Sie die Verbindungszeichenfolge zur Biofliege-Datenbank an.",
                                 _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      e.Cancel = True
    Else
      Try
        ' A Nothing result and an exception both cancel finishing, so the dialog stays open for
        ' correction.
        tmpCon = _App.NetObjects.Access.ConnectDataBase_ConnectionString(ConnectionString, False)
        If tmpCon Is Nothing Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Keine Verbindung zur Biofliege-Datenbank", "Es konnte keine Verbindung zur Biofliege-Datenbank hergestellt werden.",
                                     _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Exit Sub
        End If
        ' The connection is opened and closed only to prove it works; it is not kept.
        _App.NetObjects.Access.OpenConnection(tmpCon)
        _App.NetObjects.Access.CloseConnection(tmpCon, True)
      Catch ex As Exception
        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Verbindung zur Biofliege-Datenbank", "Es konnte keine Verbindung zur Biofliege-Datenbank hergestellt werden." & vbCrLf & vbCrLf & ex.Message,
                                   _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        e.Cancel = True
        Exit Sub
      End Try

      ' This is reached only after a successful test; the full string, password included, goes to
      ' the protected setting.
      _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "ConnectionString", ConnectionString)
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", If(Jahr > 0, CStr(Jahr), ""))
    End If
  End Sub


  Private Sub txtConnectionString_ButtonClick(ByVal Sender As Object) Handles txtConnectionString.ButtonClick
    Dim tmpConnection As String = ""

    Using frmSelectConnection As New NORNERIO.Standard.Components.Forms.DevEx.frmConnectionString()
      ' A cancelled selection leaves both fields as they were.
      If frmSelectConnection.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
      tmpConnection = frmSelectConnection.ConnectionString
    End Using

    If tmpConnection.Trim() = "" Then Exit Sub

    VerbindungAnzeigen(tmpConnection)
  End Sub


  ''' <summary>Übernimmt die angegebene Verbindung in die Eingabefelder, überträgt ein ggf. angegebenes Kennwort in das Kennwortfeld.</summary>
  ''' <param name="Verbindung">Eine Verbindungszeichenfolge, ggf. mit Kennwort.</param>
  Private Sub VerbindungAnzeigen(ByVal Verbindung As String)
    Dim csb As New DbConnectionStringBuilder()
    Try
      ' Example: "Data Source=x;Pwd=abc" puts "abc" into the password field and leaves only the
      ' Data Source part in the connection field.
      csb.ConnectionString = Verbindung
    Catch ex As ArgumentException 'Die Verbindungszeichenfolge konnte von DbConnectionStringBuilder nicht verarbeitet werden, sie wird einfach komplett übernommen.
      txtConnectionString.Value = Verbindung
      Exit Sub
    End Try

    Dim Kennwort As String = ""
    ' If both keys are present, the later one in the array wins, and both are removed from the
    ' displayed string.
    For Each schluessel As String In cKennwortSchluessel
      If csb.ContainsKey(schluessel) Then
        Kennwort = CStr(csb(schluessel))
        csb.Remove(schluessel)
      End If
    Next

    txtConnectionString.Value = csb.ConnectionString
    txtPassword.Value = Kennwort
  End Sub


  ''' <summary>Fügt ein angegebenes Kennwort der Verbindungszeichenfolge hinzu.</summary>
  ''' <param name="Verbindung">Eine Verbindungszeichenfolge, ggf. mit Kennwort.</param>
  ''' <param name="Kennwort">Kennwort, das der angegebenen Verbindungszeichenfolge hinzugefügt werden soll.</param>
  ''' <returns>Verbindungszeichenfolge, enthält das angegebene Kennwort im Schlüssel "Password".</returns>
  Private Shared Function MitKennwort(ByVal Verbindung As String, ByVal Kennwort As String) As String
    ' With an empty password, any password already inside the connection string is kept unchanged.
    If Kennwort = "" OrElse Verbindung.Trim() = "" Then Return Verbindung 'Kein Kennwort oder keine Verbindung hinzuzufügen.

    Dim csb As New DbConnectionStringBuilder()
    Try
      csb.ConnectionString = Verbindung
    Catch ex As ArgumentException 'Die Verbindungszeichenfolge kann von DbConnectionStringBuilder nicht verarbeitet werden.
      Return Verbindung
    End Try

    ' Example: "Data Source=x;Pwd=old" with "new" becomes Data Source=x plus Password=new, so only
    ' one password key remains.
    For Each schluessel As String In cKennwortSchluessel 'Alle Arten von Kennwort-Schlüsseln entfernen.
      csb.Remove(schluessel)
    Next
    csb("Password") = Kennwort 'Kennwort mit Standard-Schlüssel hinzufügen.

    Return csb.ConnectionString
  End Function

End Class
End Namespace
